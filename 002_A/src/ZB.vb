Imports System
Imports System.IO
Imports System.Xml
Imports System.Diagnostics

''' <summary>
''' Builds a document's layout into a PC tree from an XML file. Items are registered parent before
''' child, and each item's ID extends its parent's ID by one numbered segment.
''' </summary>
Public Class ZB

#Region "internal variables"

    ''' <summary>
    ''' Shared by all instances; warnings below are written only when this switch's level includes
    ''' warnings.
    ''' </summary>
    Private Shared _traceSwitch As New TraceSwitch(EM.C(9870), EM.C(9895))

#End Region

#Region "constructors"

    Public Sub New()
    End Sub

#End Region

    ''' <summary>
    ''' Same as D with the flag set to False; both go through LoadFrameFile.
    ''' </summary>
    Public Sub C(ByVal SourcePath As String, ByVal DocName As String, ByRef AFTree As PC)
        LoadFrameFile(SourcePath, DocName, False, AFTree)
    End Sub

    Public Sub D(ByVal SourcePath As String, ByVal DocName As String, ByVal CanCryptoMode As Boolean, ByRef AFTree As PC)
        Me.LoadFrameFile(SourcePath, DocName, CanCryptoMode, AFTree)
    End Sub

    ''' <summary>
    ''' The input path is plain concatenation, so SourcePath must already end with a separator.
    ''' Existence is checked on that path, but the XML is loaded through GG.W from a sibling path
    ''' that differs only in extension.
    ''' </summary>
    Private Sub LoadFrameFile(ByVal SourcePath As String, ByVal DocName As String, ByVal CanCryptoMode As Boolean, ByRef AFTree As PC)
        Dim InFile As String = SourcePath & DocName & EM.C(9715)

        If (File.Exists(InFile)) Then

            Dim CacheFile As String = Path.ChangeExtension(InFile, EM.C(9724))
            Dim XTree As XmlDocument = GG.W(CacheFile, DocName.ToLower())

            If (Not XTree Is Nothing) Then

                ProcessDocument(XTree, DocName, AFTree)

                XTree = Nothing

            Else

                ' GG.W returned Nothing: the warning and the dialog both show the text from
                ' GG.J().
                Trace.WriteLineIf(ZB._traceSwitch.TraceWarning, GG.J())

                Dim errorDialog As AF
                Dim sErrMsg As String = EM.C(9731) & DocName & EM.C(9740)
                sErrMsg = sErrMsg & EM.C(9740)
                sErrMsg = sErrMsg & EM.C(9745) & GG.J() & EM.C(9740)
                errorDialog = New AF()
                errorDialog.ShowMessage(EM.C(9762), sErrMsg)
                errorDialog.Width = 800
                Dim dlr As DialogResult = errorDialog.ShowDialog()
                errorDialog.Dispose()

                ' After a failed load, the item registered under DocName gets HC(False), but only
                ' if it exists and is an IC. Any other kind of item, or none, is left alone.
                Dim frameItem As DC = AFTree.N(DocName, False)

                If TypeOf frameItem Is IC Then
                    Dim docPanel As FC = CType(frameItem, IC)
                    docPanel.HC(False)
                End If

            End If

        Else

            ' A missing input file only produces a trace warning. No dialog is shown and the tree
            ' is not changed.
            Trace.WriteLineIf(ZB._traceSwitch.TraceWarning, EM.C(9801) & InFile)

        End If

    End Sub

#Region "internal: frame functions"

    ''' <summary>
    ''' Dispatches on the name of the document's first child. The OH.C layout form builds a frame
    ''' tree, the OH.I form attaches a saved document to an existing panel, and anything else only
    ''' shows a message box.
    ''' </summary>
    Private Sub ProcessDocument(ByVal Obj As XmlDocument, ByVal DocName As String, ByRef AFTree As PC)
        'frame structure data
        Dim secname As String = Obj.FirstChild.Name

        Select Case secname
            Case OH.C
                ' The strings are stored before the frame data is extracted. The extracted text is
                ' both handed to the settings through V and parsed again as its own XML document.
                LoadStrings(Obj)
                Dim cData As String = UG.AB(Obj)
                'frame data
                Dim settings As FG = FG.A
                settings.SE().V(cData)
                Dim doc As New XmlDocument()
                ' With no resolver, external DTDs and entities referenced by the extracted text
                ' are not fetched.
                doc.XmlResolver = Nothing
                doc.LoadXml(cData)
                LoadFrame(doc, DocName, AFTree)

            Case OH.I
                LoadSavedDocument(Obj, DocName, AFTree)

            Case Else
                Dim dRes As DialogResult = MessageBox.Show(EM.C(9834))

        End Select

    End Sub

#End Region

#Region "internal: frame data functions"

    ''' <summary>
    ''' Stores each OH.TB entry's trimmed text by its zero-based position. For example, the third
    ''' entry goes to index 2. When the OH.SB list is absent, nothing is stored.
    ''' </summary>
    Private Sub LoadStrings(ByVal Obj As XmlNode)
        Dim st As XmlNode = Obj.SelectSingleNode(OH.C)
        Dim ilst As XmlNode = st.SelectSingleNode(OH.SB)
        If ilst Is Nothing Then
            Return
        End If
        Dim nl As XmlNodeList = ilst.SelectNodes(OH.TB)
        Dim i As Integer
        Dim settings As FG = FG.A
        For i = 0 To nl.Count - 1
            Dim en As XmlNode = nl.Item(i)
            Dim text As String = en.InnerText.Trim()
            Dim key As String = OH.FI(en.Attributes, OH.XC, "", False)
            settings.SE().S(i, text)
        Next

    End Sub

#End Region

#Region "internal: --- Pane for doc frame functions"

    ''' <summary>
    ''' The frame is always registered under the same fixed ID, whatever the document name, so every
    ''' layout tree starts from that one root ID.
    ''' </summary>
    Private Sub LoadFrame(ByVal Obj As XmlNode, ByVal DocName As String, ByRef AFTree As PC)

        Dim st As XmlNode = Obj.SelectSingleNode(OH.C)
        Dim frameXml As XmlNode = st.SelectSingleNode(OH.D)

        Dim FrameIDTmp As String = EM.C(9867)
        'frame
        AddFrame(FrameIDTmp, frameXml, AFTree)

    End Sub


    ''' <summary>
    ''' The frame node is added before its panes, so each pane's parent already exists in AFTree
    ''' when the pane is registered.
    ''' </summary>
    Private Sub AddFrame(ByVal FrameID As String, ByVal Obj As XmlNode, ByRef AFTree As PC)

        Dim Tag As String = OH.HI(Obj)

        Dim FrameNode As EC = New EC(FrameID, Tag, Obj)
        AFTree.A(FrameID, FrameNode)

        Dim nl As XmlNodeList = Obj.SelectNodes(OH.E)
        AddPanes(FrameNode, nl, AFTree)

    End Sub

    ''' <summary>
    ''' Panes are numbered from 1 in document order, while the list is read from index 0.
    ''' </summary>
    Private Sub AddPanes(ByVal parentFrame As DC, ByVal paneList As XmlNodeList, ByRef AFTree As PC)
        Dim PaneCount As Integer = paneList.Count
        Dim i As Integer
        For i = 1 To PaneCount
            Dim paneXml As XmlNode = paneList.Item(i - 1)
            AddPane(parentFrame, paneXml, i, AFTree)
        Next
    End Sub

    ''' <summary>
    ''' A pane ID is the parent's QB(), then the EM.C(828) separator, then the pane number. For
    ''' example, the second pane of a frame whose QB() is X becomes X, separator, 2.
    ''' </summary>
    Private Sub AddPane(ByVal parentFrame As DC, ByVal Obj As XmlNode, ByVal i As Integer, ByRef AFTree As PC)
        Dim PaneID As String = parentFrame.QB() & EM.C(828) & i
        Dim Tag As String = OH.HI(Obj)
        Dim PaneNode As HC = New HC(PaneID, Tag, Obj)
        AFTree.A(PaneID, PaneNode)
        Dim docPanes As XmlNodeList = Obj.SelectNodes(OH.I)
        AddDocPanes(PaneNode, docPanes, AFTree)
    End Sub

    Private Sub AddDocPanes(ByVal parentPane As DC, ByVal docPaneList As XmlNodeList, ByRef AFTree As PC)
        Dim DocPaneC As Integer = docPaneList.Count
        Dim i As Integer
        For i = 1 To DocPaneC
            Dim docPaneXml As XmlNode = docPaneList.Item(i - 1)
            AddDocPane(parentPane, docPaneXml, i, AFTree)
        Next
    End Sub

    ''' <summary>
    ''' Doc-pane IC nodes are leaves in this builder, and no XML below them is read.
    ''' </summary>
    Private Sub AddDocPane(ByVal parentPane As DC, ByVal docPaneXml As XmlNode, ByVal i As Integer, ByRef AFTree As PC)

        Dim TocPanelID As String = parentPane.QB() & EM.C(828) & i

        Dim Tag As String = OH.HI(docPaneXml)
        Dim TocPanelNode As IC = New IC(TocPanelID, Tag, docPaneXml)
        AFTree.A(TocPanelID, TocPanelNode)

    End Sub

#End Region

#Region "internal: --- Save doc frame functions"

    ''' <summary>
    ''' A saved document only attaches when AFTree.N finds an item for DocName. If no item is found,
    ''' nothing is added. If the item is found but is not an IC, the CType throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub LoadSavedDocument(ByVal Obj As XmlNode, ByVal DocName As String, ByRef AFTree As PC)


        Dim docNode As XmlNode = Obj.SelectSingleNode(OH.I)

        Dim tocPanelAF As DC = AFTree.N(DocName, False)
        If tocPanelAF Is Nothing Then
        Else
            AddSavedDocument(CType(tocPanelAF, IC), docNode, AFTree)
        End If
    End Sub


    ''' <summary>
    ''' Each saved document gets exactly one JC tab, whose ID ends in segment 1. The views are
    ''' numbered under that tab's QB().
    ''' </summary>
    Private Sub AddSavedDocument(ByVal docPanel As IC, ByVal dockData As XmlNode, ByRef AFTree As PC)
        Dim tabID As String = docPanel.QB() & EM.C(828) & 1

        Dim jsInTab As New JC(tabID, docPanel, dockData)
        AFTree.A(tabID, jsInTab)

        Dim nl As XmlNodeList = dockData.SelectNodes(OH.Y)
        Me.AddViews(nl, jsInTab.QB(), AFTree)
    End Sub

    ''' <summary>
    ''' viewIndex only advances when a view is actually added, so skipped views leave no gaps in the
    ''' IDs. For example, the sequence enabled, skipped, enabled yields indexes 1 and 2.
    ''' </summary>
    Private Sub AddViews(ByVal viewList As XmlNodeList, ByVal jsInTabID As String, ByRef AFTree As PC)
        Dim viewIndex As Integer = 1
        Dim viewCount As Integer = viewList.Count
        Dim i As Integer
        For i = 1 To viewCount
            Dim viewXml As XmlNode = viewList.Item(i - 1)
            Dim added As Boolean
            added = AddView(viewXml, viewIndex, jsInTabID, AFTree)
            If (added) Then
                viewIndex = viewIndex + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' A missing OH.SC attribute counts as enabled. A disabled view is added only when GF.GetIsTextFrameTypeVisible()
    ''' returns True. The return value tells AddViews whether to consume the index.
    ''' </summary>
    Private Function AddView(ByVal viewXml As XmlNode, ByVal viewIndex As Integer, ByVal jsInTabID As String, ByRef AFTree As PC) As Boolean
        Dim addMe As Boolean = False

        Dim isEnabled As Boolean = OH.EI(viewXml.Attributes, OH.SC, True)
        Dim allowed As Boolean = True
        If Not isEnabled Then
            allowed = GF.GetIsTextFrameTypeVisible()
        End If

        If Not allowed Then
            Return addMe
        End If

        addMe = True

        Dim viewID As String = jsInTabID & EM.C(828) & viewIndex
        Dim Tag As String = OH.HI(viewXml)
        Dim viewNode As KC = New KC(viewID, Tag, viewXml)
        AFTree.A(viewID, viewNode)
        Dim childList As XmlNodeList = viewXml.SelectNodes(OH.FB)
        AddChildPanels(viewNode, childList, AFTree)

        Return addMe
    End Function

    ''' <summary>
    ''' A Nothing list is tolerated, and numbering follows the same gap-free rule as AddViews.
    ''' </summary>
    Private Sub AddChildPanels(ByVal parentNode As GC, ByVal childList As XmlNodeList, ByRef AFTree As PC)
        If Not childList Is Nothing Then
            Dim childIndex As Integer = 1
            Dim childCount As Integer = childList.Count
            Dim i As Integer
            For i = 1 To childCount
                Dim childXml As XmlNode = childList.Item(i - 1)
                Dim added As Boolean
                added = Me.AddChildPanel(parentNode, childXml, childIndex, AFTree)

                If (added) Then
                    childIndex = childIndex + 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The child inherits its parent's LC() value and recurses into its own OH.FB children. Nesting
    ''' is limited only by the XML, and each level adds one ID segment. A skipped child's whole
    ''' subtree is dropped.
    ''' </summary>
    Private Function AddChildPanel(ByVal parentNode As GC, ByVal childXml As XmlNode, ByVal childIndex As Integer, ByRef AFTree As PC) As Boolean
        Dim addMe As Boolean = False
        Dim isEnabled As Boolean
        isEnabled = OH.EI(childXml.Attributes, OH.SC, True)
        Dim allowed As Boolean = True
        If Not isEnabled Then
            allowed = GF.GetIsTextFrameTypeVisible()
        End If
        If Not allowed Then
            Return addMe
        End If
        addMe = True

        Dim childID As String = parentNode.QB() & EM.C(828) & childIndex
        Dim panelDocCode As Boolean = parentNode.LC()
        Dim Tag As String = OH.HI(childXml)
        Dim childNode As MC = New MC(childID, Tag, childXml, panelDocCode)
        AFTree.A(childID, childNode)
        Dim ChildPanels As XmlNodeList = childXml.SelectNodes(OH.FB)
        Me.AddChildPanels(childNode, ChildPanels, AFTree)

        Return addMe
    End Function

#End Region

End Class
