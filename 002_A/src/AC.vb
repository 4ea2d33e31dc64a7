Option Strict On
Option Explicit On
Imports System
Imports System.Math
Imports System.Xml
Imports System.Runtime.InteropServices

''' <summary>
''' Tree control that shows a layout XML as OC nodes. It recolours nodes by their active state,
''' counts frames and panels after each load, and selects nodes by their tag text.
''' </summary>
Public Class AC

    ''' <summary>
    ''' Lower-cased frame name from the last successful W. It stays empty until then, and
    ''' colouring in both EB overloads is skipped while it is empty.
    ''' </summary>
    Private _framePath As String
    Private _panelCount As Integer
    Private _frameCount As Integer

    ''' <summary>
    ''' Managed stand-in for the user32 SendMessage call this control made to its own window. The
    ''' one message sent is WM_HSCROLL (&amp;H114) with SB_LEFT (6), scrolling the tree back to its
    ''' left edge; here the top visible node is brought into view, which scrolls its left edge in.
    ''' </summary>
    Public Shared Function M(ByVal hWnd As System.IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As System.IntPtr
        Dim tree As TreeView = TryCast(Control.FromHandle(hWnd), TreeView)
        If tree IsNot Nothing AndAlso wMsg = &H114 AndAlso wParam = 6 AndAlso tree.TopNode IsNot Nothing Then
            tree.TopNode.EnsureVisible()
        End If
        Return System.IntPtr.Zero
    End Function

    ''' <summary>
    ''' InitializeComponent must run first, because ApplyDefaults assigns myImageList, which
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        _frameCount = 0
        _panelCount = 0
        Me.InitializeComponent()
        Me.ApplyDefaults()

    End Sub

    Public Function N() As String
        Return _framePath
    End Function

    Public Function O() As Integer
        Return _frameCount
    End Function

    Public Function S() As Integer
        Return _panelCount
    End Function

    ''' <summary>
    ''' HideSelection False keeps the selected node highlighted when the control loses focus.
    ''' </summary>
    Private Sub ApplyDefaults()
        Me.Anchor = LG.AllSides
        Me.Location = New System.Drawing.Point(0, 32)
        Me.Name = EM.C(10039)
        Me.Size = New System.Drawing.Size(300, 88)
        Me.Font = New Font(EM.C(6000), 10, FontStyle.Bold, GraphicsUnit.Point, CByte(177))
        Me.BackColor = KG.CodeViewTextBackColor
        Me.ForeColor = KG.CodeViewFontAttributeColor
        FullRowSelect = True
        HotTracking = True
        HideSelection = False
        ShowRootLines = True
        ShowPlusMinus = True

        Me.ImageList = myImageList

        Me._framePath = ""
    End Sub

    ''' <summary>
    ''' Replaces the whole tree. If xmlText is malformed, LoadXml throws after the nodes are
    ''' cleared and before the path is set, leaving an empty control with an empty path. After a
    ''' successful load, only the root is expanded.
    ''' </summary>
    Public Sub W(ByVal xmlText As String, ByVal frameName As String)
        Nodes.Clear()
        Me._framePath = ""
        Me.LoadXmlText(xmlText, frameName)
        CollapseAll()
        Dim root As OC = MB()
        root.Expand()
    End Sub

    Private Sub LoadXmlText(ByVal xmlText As String, ByVal frameName As String)
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(xmlText)
        Me._framePath = frameName.ToLower()
        Dim rootXml As XmlNode = doc.DocumentElement
        Me.LoadNodes(rootXml)
    End Sub

    ''' <summary>
    ''' Redraw is suspended while the tree is built. The counts are recomputed only after every
    ''' node has been added.
    ''' </summary>
    Private Sub LoadNodes(ByVal rootXml As XmlNode)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        BeginUpdate()

        AddRoot(rootXml)

        UpdateStats()

        EndUpdate()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub AddRoot(ByVal rootXml As XmlNode)
        AddRootNode(Nodes, rootXml)
    End Sub

    ''' <summary>
    ''' The root OC is added first. Its OH.Y children are then added to the same collection as
    ''' siblings of the root, not beneath it, so MB() finds the root at index 0.
    ''' </summary>
    Private Sub AddRootNode(ByVal targetNodes As TreeNodeCollection, ByVal rootXml As XmlNode)
        Dim rootNode As OC

        rootNode = New OC(rootXml)
        Dim index As Integer = targetNodes.Add(CType(rootNode, TreeNode))

        Dim childList As XmlNodeList = rootXml.SelectNodes(OH.Y)
        Dim child As XmlNode

        For Each child In childList
            AddTopNode(targetNodes, child)
        Next

    End Sub

    ''' <summary>
    ''' A missing OH.SC attribute counts as enabled, and a disabled item appears only when
    ''' GF.GetIsTextFrameTypeVisible() returns True. Skipping returns before any OH.FB children are read, so the whole
    ''' subtree is dropped.
    ''' </summary>
    Private Sub AddTopNode(ByVal targetNodes As TreeNodeCollection, ByVal itemXml As XmlNode)
        Dim isEnabled As Boolean = OH.EI(itemXml.Attributes, OH.SC, True)
        Dim ok As Boolean = True

        If Not isEnabled Then

            ok = GF.GetIsTextFrameTypeVisible()

        End If

        If Not ok Then
            Return
        End If

        Dim itemNode As OC

        itemNode = New OC(itemXml)

        Dim index As Integer = targetNodes.Add(CType(itemNode, TreeNode))

        Dim childXml As XmlNode
        Dim childList As XmlNodeList = itemXml.SelectNodes(OH.FB)

        For Each childXml In childList

            AddChildNode(itemNode, childXml)

        Next

    End Sub

    ''' <summary>
    ''' Recurses without a depth limit, and applies the same enabled rule at every level.
    ''' </summary>
    Private Sub AddChildNode(ByVal parentNode As TreeNode, ByVal itemXml As XmlNode)
        Dim isEnabled As Boolean = OH.EI(itemXml.Attributes, OH.SC, True)
        Dim ok As Boolean = True

        If Not isEnabled Then
            ok = GF.GetIsTextFrameTypeVisible()
        End If
        If Not ok Then
            Return
        End If

        Dim itemNode As OC = New OC(itemXml)

        Dim index As Integer = parentNode.Nodes.Add(CType(itemNode, TreeNode))

        Dim childList As XmlNodeList = itemXml.SelectNodes(OH.FB)

        If Not childList Is Nothing Then
            Dim childXml As XmlNode
            For Each childXml In childList

                AddChildNode(itemNode, childXml)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Collapsing can move the selection to a collapsed ancestor. The node selected on entry is
    ''' therefore put back afterwards, but only when it differs, to avoid a redundant
    ''' reassignment.
    ''' </summary>
    Public Sub EB(ByVal collapse As Boolean)
        Dim previousNode As TreeNode = SelectedNode

        BeginUpdate()

        If collapse Then
            CollapseAll()
        End If

        Me.ForeColor = KG.CodeViewFontAttributeColor
        ' Only color nodes if visible on View.
        If (Me.N().Length > 0) Then
            Me.ColorNodes(Nodes)
        End If

        ' Sent while updates are still suspended, so its effect is drawn together with the
        ' recolouring when EndUpdate runs.
        M(Me.Handle, &H114, 6, 0)

        EndUpdate()
        If Not previousNode Is Nothing Then
            If Not SelectedNode Is previousNode Then
                SelectedNode = previousNode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks depth-first. Each node's Tag text is looked up in the settings, and the node is
    ''' marked active according to YF.D.DB. Active nodes are scrolled into view only when
    ''' YF.D.W() is True.
    ''' </summary>
    Private Sub ColorNodes(ByVal nodeList As TreeNodeCollection)
        If nodeList Is Nothing Then
            Return
        End If

        Dim ensureVisible As Boolean
        Dim isActive As Boolean
        Dim settings As FG = FG.A

        ensureVisible = YF.D.UnknownRed()

        Dim item As DC
        Dim itemNode As OC
        Dim tagText As String
        Dim node As TreeNode

        Dim currentNodes As TreeNodeCollection = nodeList

        For Each node In currentNodes
            itemNode = CType(node, OC)
            tagText = CStr(itemNode.Tag)
            item = settings.SE().PB(tagText, True)

            isActive = YF.D.Contains(tagText)

            If (isActive) Then
                If (ensureVisible) Then
                    node.EnsureVisible()
                End If
            End If

            OC.C(itemNode, isActive, item)
            OC.D(itemNode, isActive, item.OB(), item.PB())

            ColorNodes(node.Nodes)

        Next

    End Sub

    ''' <summary>
    ''' Recolours a single item's node, found by matching item.TB() against node tags. It does
    ''' nothing until a frame has been loaded.
    ''' </summary>
    Public Sub EB(ByVal item As DC, ByVal isActive As Boolean)
        If Me.N().Length = 0 Then
            Return
        End If
        Dim itemNode As OC = HB(item.TB())
        OC.C(itemNode, isActive, item)
        ' Set Colors & Bitmaps.
        OC.D(itemNode, isActive, item.OB(), item.PB())
    End Sub

    ''' <summary>
    ''' GetNodeCount(True) counts every node at all depths. The frame count is the total minus
    ''' panels, minus one more when any panel exists. For example, 10 nodes with 3 panels give 3
    ''' panels and 6 frames, while 10 nodes with no panels give 10 frames.
    ''' </summary>
    Private Sub UpdateStats()
        Dim totalCount As Integer

        totalCount = GetNodeCount(True)
        Dim PanelCount As Integer = Me.CountPanels(Nodes)

        _frameCount = totalCount - PanelCount
        _panelCount = PanelCount

        If PanelCount > 0 Then
            _frameCount -= 1
        End If

    End Sub

    ''' <summary>
    ''' Counts nodes at every depth whose settings item has the kind DC.g.D. Here the lookup key
    ''' is itemNode.A() rather than the Tag text.
    ''' </summary>
    Private Function CountPanels(ByVal nodeList As TreeNodeCollection) As Integer
        Dim count As Integer = 0
        If nodeList Is Nothing Then
            Return count
        End If
        If nodeList.Count = 0 Then
            Return count
        End If
        Dim settings As FG = FG.A
        Dim item As DC
        Dim itemNode As OC
        Dim node As TreeNode
        Dim currentNodes As TreeNodeCollection = nodeList
        Dim kind As DC.g
        For Each node In currentNodes
            itemNode = CType(node, OC)
            item = settings.SE().PB(itemNode.A(), True)
            kind = item.PB()
            If kind = DC.g.D Then
                count += 1
            End If

            count += CountPanels(node.Nodes)
        Next
        Return count
    End Function

    Public Function HB(ByVal tagText As String) As OC
        Return FindNode(Nodes, tagText)
    End Function

    ''' <summary>
    ''' Pre-order depth-first search that compares Tag strings with =. The first match wins, so
    ''' with duplicate tags the earliest one in tree order is returned. It returns Nothing when
    ''' no node matches.
    ''' </summary>
    Private Function FindNode(ByVal nodeList As TreeNodeCollection, ByVal tagText As String) As OC
        If nodeList Is Nothing Then
            Return Nothing
        End If
        If nodeList.Count = 0 Then
            Return Nothing
        End If
        For Each node As TreeNode In nodeList
            Dim itemNode As OC = CType(node, OC)
            Dim tag As String = CStr(itemNode.Tag)
            If (tag = tagText) Then
                Return itemNode
            Else
                itemNode = FindNode(node.Nodes, tagText)
                If itemNode IsNot Nothing Then
                    Return itemNode
                End If
            End If
        Next

        Return Nothing
    End Function

    Public Sub IB()
        SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' With an empty tree, MB() returns Nothing and SelectTreeNode returns False, leaving
    ''' nothing selected.
    ''' </summary>
    Public Sub JB()
        SelectedNode = Nothing
        SelectTreeNode(MB(), False)
    End Sub

    ''' <summary>
    ''' Returns False when the item is Nothing or when no node carries a tag equal to item.TB().
    ''' </summary>
    Public Function KB(ByVal item As DC, ByVal noScroll As Boolean) As Boolean
        If item Is Nothing Then
            Return False
        End If
        Dim itemNode As OC = HB(item.TB())

        Return SelectTreeNode(itemNode, noScroll)
    End Function

    ''' <summary>
    ''' When noScroll is True, the selection is not changed at all, and True only reports that
    ''' the node exists. Clearing first means that re-selecting the current node still goes
    ''' through a fresh assignment. Scrolling happens only while the control is visible.
    ''' </summary>
    Private Function SelectTreeNode(ByVal itemNode As OC, ByVal noScroll As Boolean) As Boolean
        If itemNode Is Nothing Then
            Return False
        End If

        If Not noScroll Then
            ' Scroll to node.
            If SelectedNode Is itemNode Then
                SelectedNode = Nothing
            End If
            SelectedNode = itemNode
            If Me.Visible Then
                BeginUpdate()
                itemNode.EnsureVisible()
                M(Me.Handle, &H114, 6, 0)
                EndUpdate()
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Index 0 is the root node that AddRootNode always adds first.
    ''' </summary>
    Public Function MB() As OC
        If Nodes.Count = 0 Then
            Return Nothing
        End If
        Return CType(Nodes.Item(0), OC)
    End Function

    ''' <summary>
    ''' The cast holds because every node this class adds is an OC.
    ''' </summary>
    Public Function NB() As OC
        If SelectedNode Is Nothing Then
            Return Nothing
        Else
            Return CType(SelectedNode, OC)
        End If
    End Function

    ''' <summary>
    ''' Node BackColor overrides the control's own colour, so the new colour is pushed down to
    ''' every node at every depth.
    ''' </summary>
    Private Sub AC_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            Me.BackColor = KG.CodeViewTextBackColor
            Me.ForeColor = KG.CodeViewFontAttributeColor
            Me.SetNodesBackColor(Nodes, KG.CodeViewTextBackColor)
        Else

            Me.BackColor = KG.ControlFaceColor
            Me.ForeColor = KG.MidGray
            Me.SetNodesBackColor(Nodes, KG.ControlFaceColor)

        End If
    End Sub

    Private Sub SetNodesBackColor(ByVal nodeList As TreeNodeCollection, ByVal backColor As Color)
        If nodeList Is Nothing Then
            Return
        End If

        Dim node As TreeNode
        For Each node In nodeList
            node.BackColor = backColor
            SetNodesBackColor(node.Nodes, backColor)
        Next
    End Sub

    Private Sub ReleaseResources(ByVal disposing As Boolean)

    End Sub

End Class
