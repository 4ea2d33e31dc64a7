Imports System.Xml

''' <summary>
''' Plain strip button (kind EE.CE.A): its caption and its click content come from its node.
''' </summary>
Public Class WD
    Inherits EE

    Private content As VD

    Public Sub Z(ByVal node As XmlNode)
        Text = OH.FI(node.Attributes, OH.DC, "", False)
        content = SB(node, OH.LH.C)
    End Sub

    Public Function Y() As VD
        Return content
    End Function

End Class
