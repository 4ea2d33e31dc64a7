Imports System.Xml

''' <summary>
''' Custom button (kind EE.CE.D): each click through HB turns its clicked look on or off.
''' </summary>
Public Class YD
    Inherits EE

    Private content As VD

    Public Sub GB(ByVal node As XmlNode)
        Me.S = CE.D
        Text = OH.FI(node.Attributes, OH.DC, "", False)
        content = SB(node, OH.LH.C)
    End Sub

    Public Sub HB()
        If Me.U = DE.C Then
            RB()
        Else
            QB()
        End If
    End Sub

    Public Function Y() As VD
        Return content
    End Function

End Class
