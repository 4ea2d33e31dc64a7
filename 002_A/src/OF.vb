Option Strict On
Option Explicit On

Imports Telsavex.mc.mcGlobals

Public Class [OF]
#Region "Ctor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        're-init because of autoscale original values might change
        InitDims()
    End Sub
#End Region

#Region "Private Instance Attributes"
    ''' <summary>
    ''' Set while BG or DG changes the list selection in code, so ListEntryClicked returns at once
    ''' and does not save or raise WF for a selection the user did not make.
    ''' </summary>
    Private m_PreventSelectionChangeList As Boolean
    ''' <summary>
    ''' True only inside ListEntryClicked, between storing the new index and raising WF; any DG call
    ''' made in that window labels the text "Edit comment" instead of "Add comment".
    ''' </summary>
    Private m_SelectionChangeList As Boolean
    ''' <summary>
    ''' Held True for the whole combo setup in InitDims, so ComboBoxChanged does not open a file
    ''' while the combo is first filled.
    ''' </summary>
    Private m_PreventCurrentFileListRecurs As Boolean
    ''' <summary>
    ''' Held True while NewListOpen refills the combo through YF.O, so the selection changes that
    ''' refill causes do not reach NewPageCollOpen.
    ''' </summary>
    Private m_PreventCurrentFileChangeRecurs As Boolean
    ''' <summary>
    ''' Copied from the chosen file by SetReadOnlyDim. FG, QG, DG and relayout_frame all read it, so
    ''' no text is written, nothing is marked dirty and the edit buttons stay off while it is True.
    ''' </summary>
    Private m_IsReadOnly As Boolean
    ''' <summary>
    ''' The {0} is filled with YF.D.NotesUrl() when the confirmation box is built.
    ''' </summary>
    Private m_DeleteAllPrompt As String = "Delete all page comments of {0}?"
#End Region

#Region "Events"
    ''' <summary>
    ''' Signature of WF; the argument is the entry fetched with YF.D.ItemT for the clicked row.
    ''' </summary>
    Public Delegate Sub i(ByVal aDataItem As DatasetItem)

    ''' <summary>
    ''' Raised only from ListEntryClicked, after the new index is stored and its comment is shown.
    ''' </summary>
    Public Event WF As i
#End Region

#Region "Central Structure Init Dims"
    ''' <summary>
    ''' Order matters: sizes are fixed by DimWindow before the list columns are set by LF, and the
    ''' combo is filled last, under m_PreventCurrentFileListRecurs.
    ''' </summary>
    Private Sub InitDims()
        '-------------------------------------------------------
        ' initializes the dims of a window for including all  
        ' subcontrols.
        '-------------------------------------------------------

        '-----------------------------------------------------
        ' Initialize other controls before dimensioning
        '-----------------------------------------------------
        Me.GF(myCtrlPagesList)
        Me.ND.Enabled = True

        '-----------------------------------------------------
        ' Initialize controls according to changes made
        '-----------------------------------------------------
        DimWindow()

        '-----------------------------------------------------
        ' the height of the info text is dynamic, set the initial
        ' size of the ctrl to the height of 1.5 lines
        '-----------------------------------------------------
        Me.HF("Xyz")

        '-----------------------------------------------------
        ' Initialize listview sizes
        '-----------------------------------------------------
        Me.LF(myCtrlPagesList)

        '-----------------------------------------------------
        ' fill environment based on score (init)
        '-----------------------------------------------------
        m_PreventCurrentFileListRecurs = True

        'no selection, no current file yet
        myCtrlSelectCurrent.DropDownStyle = ComboBoxStyle.DropDownList
        ' Reads the read-only flag of whatever file the refill selects, so the add label and
        ' button match it before the user acts.
        NewListOpen()

        ' Cleared only after the combo is filled, so later user picks in the combo reach
        ' ComboBoxChanged.
        m_PreventCurrentFileListRecurs = False

    End Sub

#End Region

#Region "Dims"
    ''' <summary>
    ''' Refills the file combo and applies the read-only state of the item it ends up selecting,
    ''' under its own recursion guard.
    ''' </summary>
    Private Sub NewListOpen()
        m_PreventCurrentFileChangeRecurs = True

        'get current score
        YF.O(myCtrlSelectCurrent)
        ' The combo items must be smcUserFile, or CType throws InvalidCastException.
        Dim itm As cmcFiles.smcUserFile = CType(myCtrlSelectCurrent.SelectedItem, cmcFiles.smcUserFile)

        SetReadOnlyDim(itm)

        m_PreventCurrentFileChangeRecurs = False

    End Sub

    ''' <summary>
    ''' Lays out the panel in rows: file combo with two small buttons at the top, the comment area
    ''' at the bottom, four buttons above it, and the list filling the gap. Each SetBounds passes a
    ''' BoundsSpecified mask, so only the named coordinates change and the other arguments are
    ''' ignored.
    ''' </summary>
    Private Sub DimWindow()
        Dim ctrl_height As Integer
        Dim btnwidth As Integer
        Dim btncount As Integer
        Dim listview_gap As Integer
        Dim listview_rest As Integer
        Dim listview_xy As Integer
        Dim listwidth As Integer

        ' Room kept at the right of the top row for the two small buttons plus one Z gap between
        ' them.
        Dim togglebtnwidth As Integer = myCtrlOpenInfo.Width + myCtrlOpenCreate.Width + Z

        myCtrlAddLbl.ForeColor = KG.SlateBlue
        myCtrlPageCommentTitle.ForeColor = System.Drawing.Color.Black

        '*** first line -> current file + buttons
        Dim ctrl_x As Integer = myCtrlPagesList.Left
        ' The combo gets the list width less that room and one more Z, so the last small button
        ' ends level with the list's right edge.
        listwidth = myCtrlPagesList.Width - togglebtnwidth - Z

        Dim ctrl_margin_left As Integer
        Dim ctrl_margin_right As Integer
        Dim ctrl_y As Integer
        ' ctrl_y and ctrl_height are still 0 here, but only X and Width are applied.
        myCtrlSelectCurrent.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.X Or BoundsSpecified.Width)

        ctrl_x = myCtrlSelectCurrent.Right + Z
        ' Each small button is placed Z to the right of the control before it; only X changes.
        myCtrlOpenInfo.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.X)

        ctrl_x = myCtrlOpenInfo.Right + Z
        myCtrlOpenCreate.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.X)

        '*** 4 buttons, distributed evenly
        btncount = 4
        btnwidth = myCtrlBtnMoveDown.Width

        listview_xy = btncount * btnwidth
        ' Spare width after the four buttons. Example: SD width 300 and button width 64 give 300 -
        ' 256 = 44.
        listview_rest = SD.Width - listview_xy
        ' Five equal gaps, one before each button and one after the last. 44 \ 5 = 8, so the Lefts
        ' below are 8, 80, 152 and 224. Integer division leaves the 4 pixels it drops in the right
        ' margin: 12 instead of 8.
        listview_gap = listview_rest \ (btncount + 1)

        myCtrlBtnDelete.Left = 1 * listview_gap + 0 * btnwidth
        myCtrlBtnDeleteAll.Left = 2 * listview_gap + 1 * btnwidth
        myCtrlBtnMoveUp.Left = 3 * listview_gap + 2 * btnwidth
        myCtrlBtnMoveDown.Left = 4 * listview_gap + 3 * btnwidth

        '*** last line -> comment
        ctrl_y = SD.Height - AB - myAreaPageComment.Height
        myAreaPageComment.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y)

        '*** buttons above the comment
        ctrl_y = myAreaPageComment.Top - AB - myCtrlBtnDelete.Height
        ' All four buttons share one top, AB above the comment area; only Y is applied.
        myCtrlBtnDelete.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y)
        myCtrlBtnDeleteAll.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y)
        myCtrlBtnMoveUp.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y)
        myCtrlBtnMoveDown.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y)

        '*** listview between first line and buttons
        Dim thirdline_y As Integer = myCtrlSelectCurrent.Bottom + AB
        ' The list fills the space between the combo and the buttons, with an AB gap on each side.
        Dim thirdline_bottom As Integer = myCtrlBtnDelete.Top - AB

        ctrl_y = thirdline_y
        ctrl_height = thirdline_bottom - thirdline_y

        myCtrlPagesList.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Y Or BoundsSpecified.Height)

        ctrl_margin_left = myCtrlBtnDelete.Left
        ctrl_margin_right = myCtrlBtnMoveDown.Right
        ' Width from the left of Delete to the right of Move Down. In the example above that is
        ' 288 - 8 = 280; the comment and add areas take this width and keep their own left.
        listwidth = ctrl_margin_right - ctrl_margin_left

        myAreaPageComment.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Width)
        myAreaAddBtn.SetBounds(ctrl_x, ctrl_y, listwidth, ctrl_height, BoundsSpecified.Width)
    End Sub

    ''' <summary>
    ''' When the file is writable the label goes back to the text DG last stored in its Tag, so
    ''' switching from a read-only file shows the current add or edit prompt again.
    ''' </summary>
    Private Sub SetReadOnlyDim(ByVal aFile As cmcFiles.smcUserFile)
        'Lbl
        m_IsReadOnly = aFile.mcIsReadOnly
        If m_IsReadOnly Then
            myCtrlAddLbl.Text = "This file is read-only."
        Else
            myCtrlAddLbl.Text = CStr(myCtrlAddLbl.Tag)
        End If

        'Ctrl
        myCtrlAddBtn.Enabled = Not m_IsReadOnly
    End Sub

#End Region

#Region "Open Page Comments"
    ''' <summary>
    ''' The file must be reloaded through XF before BG, otherwise the list would be redrawn from the
    ''' old contents.
    ''' </summary>
    Private Sub NewPageCollOpen(ByVal aFile As cmcFiles.smcUserFile)
        'reload current page comments file
        Dim infile As String = aFile.mcPath
        Dim act As Global.A.FG = Global.A.FG.A
        act.XF(infile)

        'show file contents
        BG()

        'show current comment
        NewCommentShow()

    End Sub

#End Region

#Region "Show Comments"
    ''' <summary>
    ''' Exits silently when YF.D is Nothing. Otherwise the list is refilled with OF and the row at
    ''' YF.D.Index is selected with NF, under m_PreventSelectionChangeList.
    ''' </summary>
    Public Sub BG()
        'only show current contents without changing dirty status of
        'current file (do not mark changed)

        If (YF.D Is Nothing) Then Exit Sub

        Dim lCurrentSheet As Integer

        Me.OF(myCtrlPagesList, YF.D)

        m_PreventSelectionChangeList = True
        lCurrentSheet = YF.D.Index           'list selected
        Me.NF(myCtrlPagesList, lCurrentSheet)

        m_PreventSelectionChangeList = False
    End Sub

    Public Sub CG()
        'current file type changed
        relayout_frame()
    End Sub

    ''' <summary>
    ''' Builds the add/edit label from the kind returned by aItem.OB(). For a group with aCount 3
    ''' the text is "Group: " + RB() + " (3)"; when aCount is 1 there is no count. The text always
    ''' goes into the Tag but only onto the label when the file is writable.
    ''' </summary>
    Public Sub DG(ByVal aEvent As DatasetItem.ParentKind, ByVal aItem As DC, ByVal aCount As Integer)
        Dim st As String = ""
        Dim stShow As String

        Select Case aItem.OB()
            Case DC.f.C
                st = "Page"
            Case DC.f.I
                st = "Item: " & aItem.RB()
            Case DC.f.J
                st = "Range: " & aItem.RB()
            Case DC.f.M
                Dim st2 As String = aItem.RB()
                If (aCount <> 1) Then
                    st2 = st2 & " (" & aCount.ToString & ")"
                End If
                st = "Group: " & st2
            Case Else
                st = "undefined"
        End Select

        stShow = ""
        If (m_SelectionChangeList) Then
            stShow = "Edit comment: " & st & ""
        Else
            stShow = "Add comment: " & st & ""
        End If

        myCtrlAddLbl.Tag = stShow

        If (Not m_IsReadOnly) Then
            myCtrlAddLbl.Text = stShow
        End If

        'change list if pagecomment added on clicked object
        If (aEvent = DatasetItem.ParentKind.Results) Then
            Dim lCurrentSheet As Integer = YF.D.Index
            If (lCurrentSheet <> -1) Then
                Dim lFlagChange As Boolean = False

                Dim lHasSelection As Boolean = myCtrlPagesList.SelectedIndices.Count > 0
                If (lHasSelection) Then
                    Dim lSelection As Integer = myCtrlPagesList.SelectedIndices(0)
                    lFlagChange = Not (lSelection = lCurrentSheet)
                Else
                    lFlagChange = True
                End If

                If (lFlagChange) Then
                    m_PreventSelectionChangeList = True
                    Me.NF(myCtrlPagesList, lCurrentSheet)
                    NewCommentShow()
                    m_PreventSelectionChangeList = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first selected row, or -1 when nothing is selected.
    ''' </summary>
    Public Function EG() As Integer
        Dim lCurrentSheet As Integer = -1
        Dim lHasSelection As Boolean = myCtrlPagesList.SelectedIndices.Count > 0
        If (lHasSelection) Then
            lCurrentSheet = myCtrlPagesList.SelectedIndices(0)
        End If
        Return lCurrentSheet
    End Function

    ''' <summary>
    ''' Writes the text box into YF.D at aSheet through QB, then calls OB. Callers pass the old
    ''' YF.D.Index before they change it, so typed text is kept. A read-only file gets no write.
    ''' </summary>
    Public Sub FG(ByVal aSheet As Integer)
        If (m_IsReadOnly) Then Exit Sub

        Dim lcomment As String = myCtrlPageCommentText.Text
        YF.D.SetText(lcomment, aSheet)

        'Make current file dirty
        YF.D.SaveXMLToFile()
    End Sub

    ''' <summary>
    ''' When YF.D.Index is -1 the title becomes "Page comment " with an empty argument and the text box
    ''' shows "No page selected." Otherwise the entry from CB supplies the title argument through
    ''' O() and the text through Y. relayout_frame then runs, so the buttons always match what is
    ''' shown.
    ''' </summary>
    Private Sub NewCommentShow()
        'Determine Current Sheet, Maxsheettext
        Dim lCurSheet As Integer
        Dim lMaxSheetText As String = "Page comment {0}"
        lCurSheet = YF.D.Index
        If (lCurSheet = -1) Then
            myCtrlPageCommentTitle.Text = String.Format(lMaxSheetText, "")
            myCtrlPageCommentText.Text = "No page selected."
        Else
            Dim itm As DatasetItem = YF.D.ItemT(lCurSheet)
            myCtrlPageCommentTitle.Text = String.Format(lMaxSheetText, itm.DefinedType())
            myCtrlPageCommentText.Text = itm.Text
        End If

        'Framework
        relayout_frame()            'change buttons
    End Sub

    Private Sub relayout_frame()
        Dim lCurrentSheet As Integer
        Dim lEnabled As Boolean
        Dim act As Global.A.FG = Global.A.FG.A

        ' While act.TE() returns True every control below is disabled, whatever the selection.
        lEnabled = Not act.TE()

        myCtrlSelectCurrent.Enabled = lEnabled
        myCtrlOpenInfo.Enabled = lEnabled
        myCtrlOpenCreate.Enabled = False
        myCtrlPagesList.Enabled = lEnabled
        myCtrlBtnDeleteAll.Enabled = lEnabled And Not m_IsReadOnly And YF.D.Count > 0

        lCurrentSheet = YF.D.Index

        myAreaPageComment.Enabled = lEnabled And Not (lCurrentSheet = -1) And Not m_IsReadOnly
        myCtrlPageCommentText.Enabled = lEnabled And Not (lCurrentSheet = -1) And Not m_IsReadOnly
        ' Move Up needs an index above 0 and Move Down needs one below Count - 1. With Count 3 and
        ' index 2, only Move Up is enabled.
        myCtrlBtnMoveUp.Enabled = lEnabled And Not (lCurrentSheet = -1) And lCurrentSheet > 0 And Not m_IsReadOnly
        myCtrlBtnMoveDown.Enabled = lEnabled And Not (lCurrentSheet = -1) And lCurrentSheet < YF.D.Count - 1 And Not m_IsReadOnly
        myCtrlBtnDelete.Enabled = lEnabled And Not (lCurrentSheet = -1) And Not m_IsReadOnly
    End Sub

#End Region

#Region "GuiEvents (Open, New, ComboBoxChange)"

    ''' <summary>
    ''' QG runs after the call on act.GB, so the new state is marked dirty and shown.
    ''' </summary>
    Private Sub AddBtnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlAddBtn.Click
        Dim act As Global.A.FG = Global.A.FG.A
        act.GB.V()
        QG()
    End Sub

    ''' <summary>
    ''' Returns while either guard is set. Otherwise it applies the chosen file's read-only state
    ''' first, so the buttons are laid out with it when the file is opened.
    ''' </summary>
    Private Sub ComboBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlSelectCurrent.SelectedIndexChanged
        If (m_PreventCurrentFileListRecurs) Then Exit Sub
        If (m_PreventCurrentFileChangeRecurs) Then Exit Sub

        Dim lCombo As ComboBox = CType(sender, ComboBox)
        Dim itm As cmcFiles.smcUserFile = CType(lCombo.SelectedItem, cmcFiles.smcUserFile)

        SetReadOnlyDim(itm)
        NewPageCollOpen(itm)
    End Sub

    Private Sub OpenInfoBtnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlOpenInfo.Click
        Dim l_Dlg_Info As New QF
        l_Dlg_Info.ShowInTaskbar = False

        l_Dlg_Info.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        l_Dlg_Info.Dispose()

    End Sub

    Private Sub OpenCreateBtnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlOpenCreate.Click
        Dim l_Dlg_CreateLibrary As New PF
        l_Dlg_CreateLibrary.ShowInTaskbar = False

        ' Only OK creates anything. The read-only flag for the new item is taken from cmcFiles.OC
        ' on the returned path. NewListOpen then refills the combo.
        If (l_Dlg_CreateLibrary.ShowDialog(Me) = DialogResult.OK) Then
            Dim l_Path As String = l_Dlg_CreateLibrary.getFullHermFN()
            Dim l_Prompt As String = l_Dlg_CreateLibrary.getTitle()
            Dim l_readonly As Boolean = cmcFiles.OC(l_Path)
            Dim itm As cmcFiles.smcUserFile = New cmcFiles.smcUserFile(l_Path, l_Prompt, l_readonly)
            SetReadOnlyDim(itm)
            NewPageCollOpen(itm)
            NewListOpen()
        End If

        ' Runs whether the dialog returned OK or not.
        l_Dlg_CreateLibrary.Dispose()

    End Sub

#End Region

#Region "GuiEvents (List Buttons)"
    Private Sub BtnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnDelete.Click
        ' QG and act.QE().EB(False) run after this call, so the list and the comment pane are
        ' rebuilt from YF.D.
        YF.D.RemoveCurrentItem()
        QG()
        Dim act As Global.A.FG = Global.A.FG.A
        act.QE().EB(False)
    End Sub

    Private Sub BtnDeleteAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnDeleteAll.Click
        Dim lResult As DialogResult
        Dim lPrompt As String
        Dim lCaption As String = Me.Text & " - Delete all"
        lPrompt = String.Format(m_DeleteAllPrompt, YF.D.NotesUrl())
        ' Nothing changes unless the user answers Yes.
        lResult = MessageBox.Show(lPrompt, lCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If (lResult = DialogResult.Yes) Then
            YF.D.Clear()
            QG()
            Dim act As Global.A.FG = Global.A.FG.A
            act.QE().EB(False)
        End If
    End Sub

    Private Sub BtnMoveUpClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnMoveUp.Click
        ' The current text is saved into the current index before GB is called and the list is
        ' redrawn.
        FG(YF.D.Index)
        YF.D.MoveNext()
        QG()
    End Sub

    Private Sub BtnMoveDownClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnMoveDown.Click
        FG(YF.D.Index)
        YF.D.MovePrevious()
        QG()
    End Sub

    ''' <summary>
    ''' Marks the file dirty only when it is writable, then redraws the list and the comment pane.
    ''' Delete, Delete All, the move buttons and Add all finish through this method.
    ''' </summary>
    Public Sub QG()
        If (Not m_IsReadOnly) Then
            YF.D.SaveXMLToFile()
        End If
        BG()
        NewCommentShow()
    End Sub
#End Region

#Region "GuiEvents (List Entry clicked)"

    ''' <summary>
    ''' Handles MouseUp. The text box is saved into the old index even when the click selects no
    ''' row. A row whose CB lookup returns Nothing is ignored.
    ''' </summary>
    Private Sub ListEntryClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myCtrlPagesList.MouseUp
        If (m_PreventSelectionChangeList) Then Exit Sub

        FG(YF.D.Index)
        Dim lList As ListView = CType(sender, ListView)
        If (lList.SelectedIndices.Count > 0) Then
            Dim lSelItem As DatasetItem
            Dim lSheet As Integer = lList.SelectedIndices(0)
            lSelItem = YF.D.ItemT(lSheet)
            If (Not lSelItem Is Nothing) Then
                m_SelectionChangeList = True

                'switch to slide that operator clicked on
                YF.D.Index = lSheet

                'show current sheet comment to operator
                NewCommentShow()

                RaiseEvent WF(lSelItem)

                m_SelectionChangeList = False
            End If
        End If
    End Sub

#End Region

#Region "Resize"

    ''' <summary>
    ''' Only the list is resized here. NewCommentShow runs to refresh the text and button states.
    ''' </summary>
    Private Sub OnSizeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Needed for rearranging the elements in the window

        '-----------------------------------------------------
        ' Initialize controls according to changes made
        '-----------------------------------------------------
        Me.bc(myCtrlPagesList)

        NewCommentShow()
    End Sub

#End Region

#Region "Help"
    ''' <summary>
    ''' The help topic key comes from cmcFiles.IB and the help file from myHelpProvider.HelpNamespace
    ''' of the shared FG instance.
    ''' </summary>
    Protected Overrides Sub TD()
        Dim lProject As Global.A.FG = Global.A.FG.A
        Dim lKey As String = cmcFiles.IB
        Help.ShowHelp(Me, lProject.myHelpProvider.HelpNamespace, HelpNavigator.Topic, lKey)
    End Sub
#End Region

#Region "Cleanup"
    Private Sub DestroyControls()
        ' if we have created any controls, we need to clean up here
    End Sub

#End Region


End Class
