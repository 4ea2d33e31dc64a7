Public Class UF
    ''' <summary>
    ''' WF is raised from the MouseUp handler with the DatasetItem found at the clicked list index.
    ''' Handlers must match delegate k.
    ''' </summary>
    Public Event WF As k
    ''' <summary>
    ''' While this flag is True, the MouseUp handler returns at once, so no index is stored and no
    ''' event is raised.
    ''' </summary>
    Private myIsSyncing As Boolean
    ''' <summary>
    ''' True only while WF is being raised from the MouseUp handler.
    ''' </summary>
    Private myIsSelecting As Boolean
    Private myStateFlag As Boolean
    Private myCaptionFormat As String
    Private myNoPagesStr As String
    Private myOnePageStr As String
    Private myPagesFormat As String

    Public Sub New()
        MyBase.New()
        ' The caption format takes the page-count text as {0} and ZF.C as {1}. The pages format
        ' takes the count as {0}.
        myCaptionFormat = EM.C(38198)
        myNoPagesStr = EM.C(38259)
        myOnePageStr = EM.C(38286)
        myPagesFormat = EM.C(38307)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mcInitComponent()
    End Sub

#Region "initialization"
    Private Sub mcInitComponent()
        GF(myCtrlPagesList)
        ND.Enabled = True
        mcInitColors()
        HF(EM.C(38185))
        LF(myCtrlPagesList)
    End Sub

    Private Sub mcInitColors()
        myCtrlSearchStringLbl.ForeColor = KG.SlateBlue

    End Sub

#End Region

#Region "public methods"
    ''' <summary>
    ''' Rebuilds the caption and the list from ZF.A. If ZF.A is Nothing, the caption and list keep
    ''' their previous contents.
    ''' </summary>
    Public Sub BG()
        If ZF.A Is Nothing Then Return
        Dim aNumOfPages As Integer = ZF.A.Count
        Dim aNumStr As String
        ' A count of 0 uses myNoPagesStr and 1 uses myOnePageStr. Any other count, for example 5,
        ' becomes String.Format(myPagesFormat, 5).
        Select Case aNumOfPages
            Case 0
                aNumStr = myNoPagesStr
            Case 1
                aNumStr = myOnePageStr
            Case Else
                aNumStr = String.Format(myPagesFormat, aNumOfPages)
        End Select
        Dim aCaption As String = String.Format(myCaptionFormat, aNumStr, ZF.C)
        myCtrlSearchStringLbl.Text = aCaption
        ' The brackets are needed because Of is a reserved word in Visual Basic.
        [OF](myCtrlPagesList, ZF.A)

        ' myIsSyncing = True prevents from storing value(TC.cCurrentArrayIndex) that has been 
        ' set when selecting new entry in ListViev 
        myIsSyncing = True
        myIsSyncing = False
    End Sub

    ''' <summary>
    ''' The list accepts clicks only while FG.A.TE() returns False.
    ''' </summary>
    Public Sub CG()
        Dim aMainFrame As FG = FG.A
        Dim aIsEnabled As Boolean = Not aMainFrame.TE()
        myCtrlPagesList.Enabled = aIsEnabled
    End Sub

    Public Sub DG(ByVal aActiveTab As DatasetItem.ParentKind, ByVal aDocInfo As DC, ByVal aDocNum As Integer)

    End Sub
#End Region

#Region "helper methods"

    Private Sub myCtrlPagesList_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles myCtrlPagesList.MouseUp
        If myIsSyncing Then Return ' sync in progress
        Dim aListView As ListView = CType(sender, ListView)
        ' Only the first selected index is used, even if several items are selected.
        If aListView.SelectedIndices.Count > 0 Then
            ' reopen documents
            Dim aCurrIndex As Integer = aListView.SelectedIndices(0)
            Dim aPagesListStrItem As DatasetItem = ZF.A.ItemT(aCurrIndex)
            ' If ItemT gives Nothing for the index, the method returns before ZF.A.Index changes and
            ' before WF is raised.
            If aPagesListStrItem Is Nothing Then Return
            myIsSelecting = True
            ' Y is stored before the event is raised, so WF handlers already see the new index.
            ZF.A.Index = aCurrIndex
            RaiseEvent WF(aPagesListStrItem)
            myIsSelecting = False
        End If
    End Sub

    Private Sub UF_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        bc(myCtrlPagesList)
    End Sub

    ''' <summary>
    ''' Opens help topic KB in the help namespace of the main frame's DD.
    ''' </summary>
    Protected Overrides Sub TD()
        Dim aMainFrame As FG = FG.A

        Dim aHelpFile As String = Telsavex.mc.mcGlobals.cmcFiles.KB
        Help.ShowHelp(Me, aMainFrame.myHelpProvider.HelpNamespace, HelpNavigator.Topic, aHelpFile)
    End Sub

    ' Release all other variables in finalize method, but don't reference
    ' other class-variables (because finalizer is automatically called)
    Private Sub mcCloseWindow()
    End Sub

#End Region

#Region "delegates"
    Public Delegate Sub k(ByVal aDataItem As DatasetItem)

#End Region

End Class
