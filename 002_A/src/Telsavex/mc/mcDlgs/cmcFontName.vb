Option Strict On
Option Explicit On

Namespace Global.Telsavex.mc.mcDlgs

    ''' <summary>
    ''' One entry of the font list of dlgSampleMultiple: a font id with its family name. The ids are
    ''' the list positions of the dialog, and GF keeps the id of the text-frame font. The shared
    ''' mcGetName turns an id into the family name and a family name back into an id; a name that is
    ''' not in the list gives fArial, the id GF starts with.
    ''' </summary>
    Public Class cmcFontName

        Public Enum mceName
            fArial
            fComicSansMs
            fCourierNew
            fTimesNewRoman
            fVerdana
        End Enum

        Private Shared ReadOnly myNames() As String = {"Arial", "Comic Sans MS", "Courier New", "Times New Roman", "Verdana"}

        Private ReadOnly myName As mceName

        Public Sub New(ByVal aName As mceName)
            myName = aName
        End Sub

        Public ReadOnly Property mcName() As mceName
            Get
                Return myName
            End Get
        End Property

        ''' <summary>
        ''' The text the combo shows (DisplayMember).
        ''' </summary>
        Public ReadOnly Property mcDisplay() As String
            Get
                Return mcGetName(myName)
            End Get
        End Property

        ''' <summary>
        ''' The combo's ValueMember: the id.
        ''' </summary>
        Public ReadOnly Property mcValue() As mceName
            Get
                Return myName
            End Get
        End Property

        Public Function mcpGetName() As String
            Return mcGetName(myName)
        End Function

        Public Shared Function mcGetName(ByVal aName As mceName) As String
            Return myNames(aName)
        End Function

        Public Shared Function mcGetName(ByVal aName As String) As mceName
            Dim i As Integer = Array.IndexOf(myNames, aName)
            If i < 0 Then Return mceName.fArial
            Return CType(i, mceName)
        End Function

    End Class

End Namespace
