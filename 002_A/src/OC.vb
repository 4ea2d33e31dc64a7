''' <summary>
''' Node of the topic tree (AC), built from one element of the XML that WF.CB writes: the element's
''' OH.DC attribute is the item's name, kept as the node's Tag and returned by A, and its OH.N text
''' is the caption. C and D restyle a node for its item's bookmarked (active) state and kind.
''' </summary>
Public Class OC
    Inherits TreeNode

    Private m_Name As String

    Public Sub New(ByVal node As Xml.XmlNode)
        MyBase.New()
        m_Name = OH.HI(node)
        Me.Tag = m_Name
        Me.Text = OH.ZH(node, OH.N, "")
    End Sub

    ''' <summary>
    ''' Name of the item the node stands for.
    ''' </summary>
    Public Function A() As String
        Return m_Name
    End Function

    ''' <summary>
    ''' Shows an active node in bold and the item's title as its tool tip.
    ''' </summary>
    Public Shared Sub C(ByVal node As OC, ByVal isActive As Boolean, ByVal item As DC)
        Dim tree As TreeView = node.TreeView
        If tree IsNot Nothing Then
            If isActive Then
                node.NodeFont = New Font(tree.Font, FontStyle.Bold)
            Else
                node.NodeFont = New Font(tree.Font, FontStyle.Regular)
            End If
        End If
        node.ToolTipText = item.UB()
    End Sub

    ''' <summary>
    ''' Picks the node's image by kind (the image list holds one per DC.f kind, then one per DC.g
    ''' sub-kind) and gives an active node the marker colour.
    ''' </summary>
    Public Shared Sub D(ByVal node As OC, ByVal isActive As Boolean, ByVal kind As DC.f, ByVal subKind As DC.g)
        Dim image As Integer = CInt(kind)
        Select Case subKind
            Case DC.g.C
                image = 7
            Case DC.g.D
                image = 8
            Case DC.g.E
                image = 9
            Case DC.g.I
                image = 10
            Case DC.g.J
                image = 11
        End Select
        node.ImageIndex = image
        node.SelectedImageIndex = image
        If isActive Then
            node.ForeColor = KG.MarkerBlue
        Else
            node.ForeColor = Color.Empty
        End If
    End Sub

End Class
