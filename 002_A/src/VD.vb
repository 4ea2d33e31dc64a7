Imports System.Xml

''' <summary>
''' What a strip button does when clicked, built by EE.SB from the button's scope: kind C shows
''' the panel whose id M received, kind D runs the scripts N received, and kind A does nothing.
''' HE.OnDisplayContent reads it through E, I and J.
''' </summary>
Public Class VD

    Public Enum UD
        A = 0
        C = 1
        D = 2
    End Enum

    Private kind As UD = UD.A
    Private panelId As Integer
    Private scripts As OE
    Private isBold As Boolean

    Public Function E() As UD
        Return kind
    End Function

    Public Function I() As Integer
        Return panelId
    End Function

    Public Function J() As OE
        Return scripts
    End Function

    Public Sub M(ByVal id As Integer)
        kind = UD.C
        panelId = id
    End Sub

    Public Sub N(ByVal scriptNodes As XmlNodeList, ByVal bold As Boolean)
        kind = UD.D
        scripts = New OE(scriptNodes)
        isBold = bold
    End Sub

End Class
