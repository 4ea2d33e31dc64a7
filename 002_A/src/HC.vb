''' <summary>
''' A pane of the frame (kind DC.f.D). It holds the document panes (IC) that ZB numbers beneath it
''' and is marked when one of them is; FG.TF stops at a pane.
''' </summary>
Public Class HC
    Inherits FC

    Public Sub New(ByVal A As String, ByVal C As String, ByVal D As Xml.XmlNode)
        MyBase.New(DC.f.D, A, C, D)
    End Sub

End Class
