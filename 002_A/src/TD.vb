Imports System.Xml

''' <summary>
''' Separator between strip buttons: a thin sunken line as high as a button. HE places it by its
''' position attribute like a button; it takes no clicks.
''' </summary>
Public Class TD
    Inherits Label

    Public Sub New()
        MyBase.New()
        BorderStyle = BorderStyle.Fixed3D
        Size = New Size(2, EE.I)
    End Sub

    ''' <summary>
    ''' A separator carries nothing beyond the position and name HE already read from its node.
    ''' </summary>
    Public Sub M(ByVal node As XmlNode)
    End Sub

    ''' <summary>
    ''' Keeps the line as high as the buttons of its row.
    ''' </summary>
    Public Sub S()
        Height = EE.I
    End Sub

End Class
