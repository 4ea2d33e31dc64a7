' Stand-in for the f_in_box Flash player library (f_in_box__lib): AxCode holds the player code
' read from a stream, f_in_box__control is the player window. No Flash engine exists here, so the
' control keeps the movie, its settings, frame and variables, and draws nothing of the movie.
Namespace f_in_box__lib

    ''' <summary>
    ''' The player code shared by every player window, read in full from the stream it is given.
    ''' </summary>
    Public Class AxCode
        Private ReadOnly code As Byte()

        Public Sub New(ByVal codeStream As System.IO.Stream)
            Dim ms As New System.IO.MemoryStream()
            codeStream.CopyTo(ms)
            code = ms.ToArray()
        End Sub
    End Class

    ''' <summary>
    ''' A player window: holds the movie (a path or URL, or the bytes of a stream), its play
    ''' settings, the current frame and the movie's variables.
    ''' </summary>
    Public Class f_in_box__control
        Inherits System.Windows.Forms.Control

        Private ReadOnly playerCode As AxCode
        Private movie As String = ""
        Private movieBytes As Byte()
        Private currentFrame As Integer
        Private ReadOnly variables As New System.Collections.Generic.Dictionary(Of String, String)

        ''' <summary>
        ''' Raised with the command and arguments a movie sends to its host (fscommand).
        ''' </summary>
        Public Event OnFSCommand(ByVal sender As Object, ByVal command As String, ByVal args As String)

        Public Sub New(ByVal code As AxCode)
            playerCode = code
        End Sub

        Public Property StandardMenu As Boolean
        Public Property Context As String
        Public Property FlashProperty_Loop As Boolean
        Public Property FlashProperty_Playing As Boolean
        Public Property FlashProperty_BGColor As String
        Public Property FlashProperty_FlashVars As String
        Public Property FlashProperty_ScaleMode As Integer

        ''' <summary>
        ''' Setting a movie starts it from frame 0, playing as a newly loaded movie does.
        ''' </summary>
        Public Property FlashProperty_Movie As String
            Get
                Return movie
            End Get
            Set(ByVal value As String)
                movie = value
                movieBytes = Nothing
                currentFrame = 0
                FlashProperty_Playing = True
            End Set
        End Property

        Public Sub PutMovieFromStream(ByVal movieStream As System.IO.Stream)
            Dim ms As New System.IO.MemoryStream()
            movieStream.CopyTo(ms)
            movieBytes = ms.ToArray()
            movie = ""
            currentFrame = 0
            FlashProperty_Playing = True
        End Sub

        Public Function FlashMethod_GetVariable(ByVal name As String) As String
            Dim value As String = Nothing
            If variables.TryGetValue(name, value) Then Return value
            Return ""
        End Function

        Public Sub FlashMethod_SetVariable(ByVal name As String, ByVal value As String)
            variables(name) = value
        End Sub

        Public Sub FlashMethod_GotoFrame(ByVal frame As Integer)
            currentFrame = frame
        End Sub

        Public Sub FlashMethod_Play()
            FlashProperty_Playing = True
        End Sub
    End Class

End Namespace
