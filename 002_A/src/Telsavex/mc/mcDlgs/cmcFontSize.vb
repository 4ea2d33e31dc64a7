Option Strict On
Option Explicit On

Namespace Global.Telsavex.mc.mcDlgs

    ''' <summary>
    ''' One entry of the size list of dlgSampleMultiple: a size id with its percent of the base
    ''' point size (sLargest 120, sMedium 100, sSmallest 85). The ids are the list positions of the
    ''' dialog, and GF keeps the id of the text-frame size. The shared mcGetSize2 turns an id into
    ''' its name and a name back into an id; an unknown name gives sMedium, the id GF starts with.
    ''' </summary>
    Public Class cmcFontSize

        Public Enum mceSize2
            sLargest
            sMedium
            sSmallest
        End Enum

        Private Shared ReadOnly myNames() As String = {"Largest", "Medium", "Smallest"}
        Private Shared ReadOnly myPercents() As Integer = {120, 100, 85}

        Private ReadOnly mySize As mceSize2

        Public Sub New(ByVal aSize As mceSize2)
            mySize = aSize
        End Sub

        Public ReadOnly Property mcSize() As mceSize2
            Get
                Return mySize
            End Get
        End Property

        Public ReadOnly Property mcFontSizePercent() As Integer
            Get
                Return myPercents(mySize)
            End Get
        End Property

        ''' <summary>
        ''' The text the combo shows (DisplayMember).
        ''' </summary>
        Public ReadOnly Property mcDisplay() As String
            Get
                Return mcGetSize2(mySize)
            End Get
        End Property

        ''' <summary>
        ''' The combo's ValueMember: the id.
        ''' </summary>
        Public ReadOnly Property mcValue() As mceSize2
            Get
                Return mySize
            End Get
        End Property

        Public Shared Function mcGetSize2(ByVal aSize As mceSize2) As String
            Return myNames(aSize)
        End Function

        Public Shared Function mcGetSize2(ByVal aSize As String) As mceSize2
            Dim i As Integer = Array.IndexOf(myNames, aSize)
            If i < 0 Then Return mceSize2.sMedium
            Return CType(i, mceSize2)
        End Function

    End Class

End Namespace
