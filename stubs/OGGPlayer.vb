' Stand-in for the Ogg Vorbis sound device RSPOGGVorbis.OGGPlayer. There is no sound card here:
' open reads the file with NVorbis (so a file that is not Ogg Vorbis is refused with its error)
' and takes its length; resume and pause run and hold a clock against that length, and intreturn
' reports the play state as the device does: 1000 and above while a file is open and not at its
' end, else the last error number (0 when it played to the end).
Namespace RSPOGGVorbis

    Public NotInheritable Class OGGPlayer

        Private Const ErrNone As Integer = 0
        Private Const ErrOpen As Integer = 1
        Private Const ErrNothingOpen As Integer = 2

        Private Shared fileLength As System.TimeSpan
        Private Shared isOpen As Boolean
        Private Shared ReadOnly clock As New System.Diagnostics.Stopwatch()
        Private Shared lastError As Integer = ErrNone
        Private Shared ReadOnly errorTexts As New System.Collections.Generic.Dictionary(Of Integer, String)

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Closes any open file, then opens this one stopped at its start. Returns 0, or the
        ''' error number when the file can't be read as Ogg Vorbis.
        ''' </summary>
        Public Shared Function open(ByVal path As String) As Integer
            CloseFile()
            Try
                Using reader As New NVorbis.VorbisReader(path)
                    fileLength = reader.TotalTime
                End Using
                isOpen = True
                lastError = ErrNone
            Catch ex As System.Exception
                lastError = ErrOpen
                errorTexts(ErrOpen) = path & ": " & ex.Message
            End Try
            Return lastError
        End Function

        ''' <summary>1 while an open file has not reached its end, else 0.</summary>
        Public Shared ReadOnly Property canplay As Integer
            Get
                If isOpen AndAlso clock.Elapsed < fileLength Then Return 1
                Return 0
            End Get
        End Property

        Public Shared ReadOnly Property intreturn As Integer
            Get
                If isOpen Then
                    If clock.Elapsed < fileLength Then Return 1000 + CInt(System.Math.Floor(clock.Elapsed.TotalSeconds))
                    CloseFile()
                End If
                Return lastError
            End Get
        End Property

        Public Shared Function [resume]() As Integer
            If Not isOpen Then Return Fail(ErrNothingOpen)
            clock.Start()
            Return ErrNone
        End Function

        Public Shared Function pause() As Integer
            If Not isOpen Then Return Fail(ErrNothingOpen)
            clock.Stop()
            Return ErrNone
        End Function

        Public Shared Function cancel() As Integer
            CloseFile()
            lastError = ErrNone
            Return ErrNone
        End Function

        Public Shared Function getlasterrordescription(ByVal errorNumber As Integer) As String
            Dim text As String = Nothing
            If errorNumber = ErrNone Then Return "No error"
            If errorTexts.TryGetValue(errorNumber, text) Then Return text
            Return "Error " & errorNumber
        End Function

        Private Shared Function Fail(ByVal errorNumber As Integer) As Integer
            errorTexts(errorNumber) = "No file is open"
            Return errorNumber
        End Function

        Private Shared Sub CloseFile()
            isOpen = False
            clock.Reset()
        End Sub
    End Class

End Namespace
