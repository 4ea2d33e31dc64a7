Imports System.Xml

''' <summary>
''' Panel button (kind EE.CE.C). Buttons with the same panel name (AB) form one group: DB shows
''' this button clicked and returns the others of its group to normal.
''' </summary>
Public Class XD
    Inherits EE

    Private content As VD
    Private panelName As String = ""

    Public Sub BB(ByVal node As XmlNode)
        Me.S = CE.C
        Text = OH.FI(node.Attributes, OH.DC, "", False)
        panelName = OH.FI(node.Attributes, OH.FF, "", False)
        content = SB(node, OH.LH.C)
    End Sub

    Public Function AB() As String
        Return panelName
    End Function

    Public Sub DB()
        If Parent IsNot Nothing Then
            For Each ctl As Control In Parent.Controls
                If TypeOf ctl Is XD AndAlso ctl IsNot Me AndAlso CType(ctl, XD).AB() = panelName Then
                    CType(ctl, XD).RB()
                End If
            Next
        End If
        QB()
    End Sub

    Public Function Y() As VD
        Return content
    End Function

End Class
