''' <summary>
''' Base of the items of a loaded document: its tab (JC), views (KC) and panels (MC). BB is the
''' enabled flag read from the node's OH.SC attribute (missing counts as enabled) and read back
''' through LC; an MC under a disabled parent is disabled too. AB gathers the text MC reads from
''' its node. This class shadows System.GC inside the project.
''' </summary>
Public MustInherit Class GC
    Inherits FC

    Protected BB As Boolean = True
    Protected AB As String = ""

    Public Sub New(ByVal A As DC.f, ByVal C As String, ByVal D As String, ByVal E As Xml.XmlNode)
        MyBase.New(A, C, D, E)
        BB = OH.EI(E.Attributes, OH.SC, True)
    End Sub

    Public Function LC() As Boolean
        Return BB
    End Function

End Class
