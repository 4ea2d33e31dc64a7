Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.Res

''' <summary>
''' Main borderless window that owns the topic tree, page viewer, toolbar and the modeless history,
''' bookmark, search and tour dialogs. Every navigation goes through TF and then ShowArticle. The
''' current page and frame live in myCurrentPage and myFrameIndex. XJ, ZJ, YJ and AK are the only
''' readers and writers shown for them, so page bookkeeping must go through those accessors.
''' </summary>
Public Class FG

    ''' <summary>
    ''' InitInstance assigns this before InitializeComponent runs, so code reached during
    ''' construction can already reach the form through FG.A. Message dialogs use it as their owner.
    ''' Creating a second FG overwrites it.
    ''' </summary>
    Public Shared A As FG = Nothing

    ''' <summary>
    ''' SetTitle always writes this shared value to the title label.
    ''' </summary>
    Public Shared S As String = EM.C(29795)

    Friend WithEvents myHelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Content model returned by SE(). PB resolves article names and tree nodes to DC objects
    ''' through it. InitForm creates it before the navigation pane and the mode controller.
    ''' </summary>
    Private myContent As WF
    ''' <summary>
    ''' Topic tree built in InitNavigationPane. Its BeforeSelect event runs LeaveNode through YF and
    ''' its AfterSelect event runs ShowArticle through ZF, so changing its selection is how most
    ''' navigation actually renders a page.
    ''' </summary>
    Private WithEvents myCtrlTreeView As AC

    Private myToolPane As RB

    Private myTabContents As BB
    Private myTabDetails As BB
    Private myTabExtra As BB

    ''' <summary>
    ''' Text pane placed on the details tab. InitNavigationPane must create it before InitForm calls
    ''' its M method.
    ''' </summary>
    Private myTextPane As QB
    ''' <summary>
    ''' Base caption of the contents tab. LF appends the current article's RB to it and NF puts the
    ''' bare caption back.
    ''' </summary>
    Private myContentsTitle As String = EM.C(43996)

    ''' <summary>
    ''' -1 means no page is chosen, and CK resets it to that. XJ writes this field only while
    ''' myNavigating is False, which lets selection handlers fix a page before ShowArticle runs.
    ''' </summary>
    Private myCurrentPage As Integer = -1
    ''' <summary>
    ''' Frame index reported by AK, but only for articles of kind DC.f.C. Every other kind reports
    ''' 0. ZJ writes it unconditionally.
    ''' </summary>
    Private myFrameIndex As Integer = 0

    ''' <summary>
    ''' While True, XJ ignores page changes. History, bookmark, search and capture code call XJ
    ''' first, then set this flag around TF. ShowArticle's own XJ(1) in mode C, or CK in mode A,
    ''' then leaves their chosen page in place. For example, a history entry with V = 3 still shows
    ''' page 3, not page 1.
    ''' </summary>
    Private myNavigating As Boolean = False

    Private WithEvents myMenu As YB
    Private WithEvents myDlgEdit As TE
    Private WithEvents myHistoryDlg As SF
    Private WithEvents myBookmarkDlg As [OF]
    Private WithEvents mySearchDlg As UF
    Private WithEvents myTourDlg As VF

    Private myHistory As New XF
    Public GB As New YF
    Public HB As BG = Nothing
    Private mySearchEngine As New ZF
    Private myExtras As New AG
    ''' <summary>
    ''' Visit source handed to history, the bookmark dialog and the text pane. Search selections set
    ''' it to C and bookmark selections set it to D just before TF, then put it back to A.
    ''' </summary>
    Private myVisitSource As DatasetItem.ParentKind = DatasetItem.ParentKind.Table

    Private myViewSettings As GF
    Private myVoicePlayer As LD
    ''' <summary>
    ''' Created only in InitVoice when UG.S is True, so it stays Nothing otherwise. The tick
    ''' handlers check UG.S before touching the player.
    ''' </summary>
    Public WithEvents myVoiceByOggTimer1 As System.Windows.Forms.Timer
    Public WithEvents myVoiceByOggTimer3 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Last page the voice player reported on a tick of myVoiceByOggTimer1.
    ''' </summary>
    Private myVoicePage As Integer = 0
    ''' <summary>
    ''' Non-Nothing while a popup article is shown. TE reads it, and UpdateNavCommands and
    ''' UpdateNavButtons disable tree, tool pane and paging while it is set.
    ''' </summary>
    Private myPopupArticle As DC = Nothing
    Private myModeController As FH
    Private myNotebook As JH
    Private myFullScreen As JG

    Private Const RunInProcess As Boolean = True

    Private myModeFlag As Boolean
    ''' <summary>
    ''' Drag state shared by the title-bar and resize-grip handlers. myDragFrame holds the outline
    ''' last drawn with DrawReversibleFrame, so drawing it again erases it.
    ''' </summary>
    Private myDragging As Boolean
    Private myResizing As Boolean
    Private myDragFrame As System.Drawing.Rectangle
    Private myDragStart As System.Drawing.Point

    ''' <summary>
    ''' Order matters: InitInstance publishes FG.A and calls KH.A before any control exists.
    ''' InitializeComponent builds the designer controls. InitForm then relies on those controls,
    ''' for example myAreaMainL's width and myAreaMainR.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'NOTE: This is necessary at preliminary point
        InitInstance()
        InitializeComponent()
        InitForm()
    End Sub

    Public Function QE() As AC
        Return myCtrlTreeView
    End Function

    Public Function RE() As FH
        Return myModeController
    End Function

    Public Function SE() As WF
        Return myContent
    End Function

    ''' <summary>
    ''' True while a popup article is set; navigation commands are disabled in that state.
    ''' </summary>
    Public Function TE() As Boolean
        Return Not (myPopupArticle Is Nothing)
    End Function

    Public Function UE() As DC
        Return myPopupArticle
    End Function

    Public Function VE() As DatasetItem.ParentKind
        ' Visit source that the next recorded visit will carry.
        Return myVisitSource
    End Function

    ''' <summary>
    ''' Runs before InitializeComponent, so FG.A is valid even while the designer code and InitForm
    ''' execute.
    ''' </summary>
    Private Sub InitInstance()
        A = Me

        'NOTE: Called here because it is prerequesite to certain operations
        Global.A.KH.A()
    End Sub

    ''' <summary>
    ''' The help path is cmcFiles.HD followed by cmcFiles.HB. ShowHelpTopics and the glossary
    ''' command both read it back from HelpNamespace.
    ''' </summary>
    Private Sub InitHelp()
        myHelpProvider = New System.Windows.Forms.HelpProvider

        Dim dataFolder As String = cmcFiles.HB
        Me.myHelpProvider.HelpNamespace = cmcFiles.HD & dataFolder
    End Sub

    ''' <summary>
    ''' The startup window's AB calls report progress at 10, 20, 90 and 95, and FG_Load closes that
    ''' window. The steps are ordered by dependency. myViewSettings exists before the notebook and
    ''' ParseCommandLine use it. InitNavigationPane creates myTextPane before its M call. JI applies
    ''' settings before InitVoice, as the existing note requires.
    ''' </summary>
    Private Sub InitForm()
        Global.A.LF.A.Z()
        Global.A.LF.A.AB(10, EM.C(42184))

        UG.V()
        VG.I()

        Dim initGF As GF = New GF

        Me.myViewSettings = initGF

        Me.BackColor = KG.BorderGray
        Me.ForeColor = KG.ThemePrimaryColor

        Dim vaPrimaryScreen As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
        Dim vaWidth, vaHeight As Integer

        ' The window opens at the screen size capped at 1024 by 768. A 1920 by 1080 screen gives
        ' 1024 by 768, while a 1024 by 600 screen gives 1024 by 600. The 800 by 580 minimum set
        ' next replaces the designer's 600 by 480.
        vaWidth = Math.Min(vaPrimaryScreen.Width, 1024)
        vaHeight = Math.Min(vaPrimaryScreen.Height, 768)

        Me.Size = New System.Drawing.Size(vaWidth, vaHeight)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MinimumSize = New Size(800, 580)

        RibbonLook.mcSetup(Me)
        RibbonLook.mcSetupButtons(Me)
        RibbonLook.mcSetupSearch(Me)

        ' The resize grip shows the diagonal sizing cursor. Resize_MouseDown and Resize_MouseUp
        ' track the drag on it.
        Me.myBtnFrmResize.Cursor = System.Windows.Forms.Cursors.SizeNWSE

        ' *********** Setup Miscellaneous things ************* 
        myContent = New WF

        ' Builds the tree, text pane and tool pane, which later steps of InitForm use.
        InitNavigationPane()

        Me.myNotebook = New JH(Me)
        Me.myNotebook.D(Me.myViewSettings)

        Me.myHistoryDlg = Nothing
        Me.myBookmarkDlg = Nothing
        Me.mySearchDlg = Nothing
        Me.myDlgEdit = Nothing

        Me.myTourDlg = Nothing

        Me.SetEditDirty(False)

        Global.A.LF.A.AB(20, EM.C(42223))

        ' Puts the page back to -1, because myNavigating is False here, and keeps the frame index.
        CK()

        Me.myTextPane.M(cmcFiles.FD)
        Me.myAreaMainR.S(cmcFiles.FD)

        ' Until this assignment TJ reports FH.EH.A, because myModeController is Nothing.
        Me.myModeController = New FH(Me)

        Global.A.LF.A.AB(90, EM.C(42256))

        myFullScreen = New JG

        InitMenu()

        Global.A.LF.A.AB(95, EM.C(42256))

        ' *********** Setup Menu ************* 
        Me.InitBookmarks()

        ' *********** Load Search ************* 
        Me.InitSearch()

        ' ************ Load cmd line bookmarks ***********
        Dim paramPrjName As String = Me.SE().W()
        ' The name from the content's W is handed to the menu's AddChapterMenu.
        Me.myMenu.AddChapterMenu(paramPrjName)

        Me.KeyPreview = True

        Me.Icon = cmcgRes2.mcGetResourceIcon(EM.C(31055))

        ' Colour options write KG.CodeViewFontAttributeColor and KG.MidlineColor, and the numeric
        ' option calls UJ().SetTextFrameSize. It therefore has to run after myViewSettings is assigned.
        Me.ParseCommandLine()

        'NOTE: Needs to be done prior to InitVoice()
        Me.JI()

        ' Needs the form's controls in place; it only records the help path and creates no window.
        Me.InitHelp()

        Me.InitVoice()

        Me.InitStatusFlags()

    End Sub

#Region "init helper functions"

    ''' <summary>
    ''' Reports whether any command-line argument equals paramName, ignoring case, or starts with
    ''' paramName followed by the separator EM.C(8450). GetCommandLineArgs also includes the program
    ''' path as its first entry. The loop stops at the first hit, and no match returns False. A
    ''' Nothing paramName fails at ToLower.
    ''' </summary>
    Public Shared Function AF(ByVal paramName As String) As Boolean
        Dim argText As String
        Dim argTextComparable As String
        Dim result As Boolean = False
        Dim vaArgs() As String
        Dim vaArg As String

        vaArgs = System.Environment.GetCommandLineArgs

        'Compare lowercase
        argTextComparable = paramName.ToLower

        For Each vaArg In vaArgs

            'Grab a lowercase representation (for convenience purposes)
            argText = vaArg.ToLower

            'Note: If the current cmd line argument is verbatim, then its good
            Dim vaStringCompare As Integer
            ' Both sides are lower-cased first, so String.Compare returning 0 means an exact
            ' case-insensitive match.
            vaStringCompare = String.Compare(vaArg.ToLower, argTextComparable)
            If (vaStringCompare = 0) Then
                result = True
                Exit For
            End If

            'Note: If the current cmd line argument begins with the passed argument, then we have a winner
            If (argText.StartsWith(argTextComparable & EM.C(8450))) Then
                result = True
                Exit For
            End If

        Next

        Return result
    End Function

    ''' <summary>
    ''' Scans every argument for three prefixed options: two colours that go to
    ''' KG.CodeViewFontAttributeColor and KG.MidlineColor, and one number that goes to the view
    ''' settings' SetTextFrameSize. ColorTranslator.FromHtml throws on colour
    ''' text it cannot parse, and nothing here catches that, so the exception leaves InitForm.
    ''' </summary>
    Private Sub ParseCommandLine()
        Dim intArg As Integer

        Dim vaArgs() As String
        Dim vaArg As String

        vaArgs = System.Environment.GetCommandLineArgs

        For Each vaArg In vaArgs

            Dim argText As String = vaArg.ToLower
            Dim argPatChrWStr As String

            'Detect processname
            If (argText = EM.C(42287)) Then
                Continue For
            End If

            'Process background color parameter
            If (vaArg.ToLower.StartsWith(EM.C(42294))) Then
                ' The colour text is whatever follows a prefix of EM.C(42313)'s length in the
                ' original argument, which keeps its case.
                argPatChrWStr = vaArg.Substring(EM.C(42313).Length)
                Dim argPatChrConverted As String
                argPatChrConverted = argPatChrWStr
                ' A leading EM.C(13495) is replaced by EM.C(14799) before FromHtml parses the
                ' value. EM.C(14799) is also the first-character test in SearchBox_Submit.
                If (argPatChrConverted.StartsWith(EM.C(13495))) Then
                    argPatChrConverted = EM.C(14799) & argPatChrWStr.Substring(EM.C(13495).Length)
                End If
                KG.CodeViewFontAttributeColor = System.Drawing.ColorTranslator.FromHtml(argPatChrConverted)

            ElseIf (vaArg.ToLower.StartsWith(EM.C(42332))) Then
                argPatChrWStr = vaArg.Substring(EM.C(42365).Length)
                Dim argPatChrConverted As String
                argPatChrConverted = argPatChrWStr
                If (argPatChrConverted.StartsWith(EM.C(13495))) Then
                    argPatChrConverted = EM.C(14799) & argPatChrWStr.Substring(EM.C(13495).Length)
                End If

                KG.MidlineColor = System.Drawing.ColorTranslator.FromHtml(argPatChrConverted)

            ElseIf (vaArg.ToLower.StartsWith(EM.C(42398))) Then
                argPatChrWStr = vaArg.Substring(EM.C(42398).Length)
                ' Non-numeric text falls back to 1. IsNumeric also accepts decimals, which CInt
                ' rounds with banker's rounding, so "2.5" gives 2 and "3.5" gives 4.
                If (IsNumeric(argPatChrWStr)) Then
                    intArg = CInt(argPatChrWStr)
                Else
                    intArg = 1
                End If
                Me.UJ().SetTextFrameSize(intArg)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The startup window that InitForm fed progress to is closed and disposed once the form loads.
    ''' The tour dialog then opens on the current article.
    ''' </summary>
    Private Sub FG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Global.A.LF.A.Close()
        Global.A.LF.A.Dispose()

        Me.ShowTourDlg()
    End Sub

    Private Sub InitMenu()
        Me.myMenu = New YB
        Me.myMenu.SetBounds(0, 0, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
        Dim menuCtrl As System.Windows.Forms.Control = Me.myMenu
        ' RibbonLook.mcAssignImage applies Image1 to the menu before it is added to the title area.
        RibbonLook.mcAssignImage(menuCtrl, RibbonLook.RibbonImage.Image1)

        Me.myAreaTitle.Controls.Add(Me.myMenu)
        ' The title label and picture both fill the title area, so the menu is brought to the
        ' front to stay visible and clickable.
        Me.myMenu.BringToFront()
    End Sub

    ''' <summary>
    ''' Builds the left navigator with three tabs: contents holding the tree, details holding the
    ''' text pane, and extra holding the tool pane. Each child is inset within its tab's HB by IB
    ''' extent.
    ''' </summary>
    Private Sub InitNavigationPane()
        Dim amWinNavCtrlColor As System.Drawing.Color = System.Drawing.Color.FromArgb(199, 212, 247)
        Dim vaTop As Integer
        Dim vaLeft As Integer
        Dim vaBottom As Integer
        Dim vaRight As Integer

        Dim midx As Integer

        Dim vaWinTreeNavCtrl As FB = New FB
        ' New Short(7, 2) gives upper bounds, so this is an 8 by 3 table. All of it is filled
        ' below and passed to BB with 3.
        Dim initPropertyConfigSet As Short(,) = New Short(7, 2) {}
        initPropertyConfigSet(0, 0) = 0
        initPropertyConfigSet(0, 1) = 0
        initPropertyConfigSet(0, 2) = 0

        initPropertyConfigSet(1, 0) = 0
        initPropertyConfigSet(1, 1) = 0
        initPropertyConfigSet(1, 2) = 100

        initPropertyConfigSet(2, 0) = 0
        initPropertyConfigSet(2, 1) = 100
        initPropertyConfigSet(2, 2) = 0

        initPropertyConfigSet(3, 0) = 0
        initPropertyConfigSet(3, 1) = 67
        initPropertyConfigSet(3, 2) = 33

        initPropertyConfigSet(4, 0) = 100
        initPropertyConfigSet(4, 1) = 0
        initPropertyConfigSet(4, 2) = 0

        initPropertyConfigSet(5, 0) = 67
        initPropertyConfigSet(5, 1) = 0
        initPropertyConfigSet(5, 2) = 33

        initPropertyConfigSet(6, 0) = 67
        initPropertyConfigSet(6, 1) = 33
        initPropertyConfigSet(6, 2) = 0

        initPropertyConfigSet(7, 0) = 50
        initPropertyConfigSet(7, 1) = 30
        initPropertyConfigSet(7, 2) = 20

        vaWinTreeNavCtrl.BB(3, initPropertyConfigSet)

        vaTop = 5
        vaLeft = 10
        vaRight = 0
        vaBottom = 3

        ' The navigator is inset 10 px left, 5 top, 0 right and 3 bottom. With the pane's 190 px
        ' width that leaves 180 px, and the anchors keep the same margins as the pane resizes.
        vaWinTreeNavCtrl.SetBounds(vaLeft, vaTop, Me.myAreaMainL.Width - (vaLeft + vaRight), Me.myAreaMainL.Height - (vaTop + vaBottom))

        vaWinTreeNavCtrl.BackColor = KG.PanelBlueGray
        vaWinTreeNavCtrl.BorderStyle = System.Windows.Forms.BorderStyle.None

        vaWinTreeNavCtrl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right

        vaWinTreeNavCtrl.V = 0
        vaWinTreeNavCtrl.W = 5
        vaWinTreeNavCtrl.cd = 5
        vaWinTreeNavCtrl.Y = 0

        Me.myAreaMainL.Controls.Add(vaWinTreeNavCtrl)

        ' AddTab takes its parent ByRef, so a Control-typed local is passed and reassigned before
        ' each call instead of the FB variable itself.
        Dim tabParent As System.Windows.Forms.Control = vaWinTreeNavCtrl
        Me.myTabContents = Me.AddTab(tabParent, Me.myContentsTitle)
        tabParent = vaWinTreeNavCtrl
        Me.myTabDetails = Me.AddTab(tabParent, EM.C(42409))
        tabParent = vaWinTreeNavCtrl
        Me.myTabExtra = Me.AddTab(tabParent, EM.C(42454))

        Me.myCtrlTreeView = New AC
        midx = 2
        ' A 2 px border on every side: a tab with HB 176 and IB 480 gives a 172 by 476 tree.
        Me.myCtrlTreeView.SetBounds(midx, midx, Me.myTabContents.HB - (2 * midx), Me.myTabContents.IB - (2 * midx))
        Me.myCtrlTreeView.Anchor = LG.AllSides
        Me.myCtrlTreeView.BorderStyle = BorderStyle.None

        ' The tree starts with one plain root node carrying this caption.
        Dim filesNode As System.Windows.Forms.TreeNode = Me.myCtrlTreeView.Nodes.Add(EM.C(42471))

        Me.myTextPane = New QB
        midx = 2
        Me.myTextPane.SetBounds(midx, midx, Me.myTabDetails.HB - (2 * midx), Me.myTabDetails.IB - (2 * midx))
        Me.myTextPane.Anchor = LG.AllSides

        myToolPane = New RB
        Dim asHrzMargin As Integer
        Dim asVrtMargin As Integer
        asHrzMargin = 5
        asVrtMargin = 5
        ' Same inset scheme as the tree but with 5 px margins, so an HB of 176 gives a 166 px wide
        ' tool pane.
        myToolPane.SetBounds(asHrzMargin, asVrtMargin, Me.myTabExtra.HB - (2 * asHrzMargin), Me.myTabExtra.IB - (2 * asVrtMargin))

        myToolPane.Anchor = LG.AllSides

        ' GB places each pane inside its tab; the tab captions were set earlier in AddTab.
        Me.myTabContents.GB(myCtrlTreeView)
        Me.myTabDetails.GB(myTextPane)
        Me.myTabExtra.GB(myToolPane)

        'Modify z-order so last control setup is top-most
        vaWinTreeNavCtrl.BringToFront()

    End Sub

    ''' <summary>
    ''' Creates a tab with caption text and adds it to the parent's controls. The parent is never
    ''' reassigned despite being ByRef.
    ''' </summary>
    Private Function AddTab(ByRef ctrlParent As System.Windows.Forms.Control, ByVal text As String) As BB
        Dim amBB As BB = New BB

        amBB.AB = text

        ctrlParent.Controls.Add(amBB)
        Return amBB
    End Function

#End Region

    ''' <summary>
    ''' Reports progress 25 to the startup window, reloads the content through J, then shows the
    ''' home page through HF.
    ''' </summary>
    Public Sub GF()
        Global.A.LF.A.AB(25, EM.C(39044))

        Me.myContent.J()

        'NOTE: Use method that bypasses confirm changes code
        Me.HF()
    End Sub

    ''' <summary>
    ''' Shows the content's home article RB and disables paging and full screen until JF enables
    ''' them again. The splitter's NB receives False twice in this state.
    ''' </summary>
    Public Sub HF()
        Me.SetTitle("")
        Dim tmpHomePage As DC = SE().RB
        Me.ShowArticle(tmpHomePage)

        Me.myBtnToolbarNext.Enabled = False
        Me.myBtnToolbarPrev.Enabled = False
        Me.myBtnToolbarFullScreen.Enabled = False

        Me.myAreaSplitter.NB(False, False)
    End Sub

    ''' <summary>
    ''' Leaves the current view as if heading to the home page, clears the tree's selection with
    ''' KB(Nothing, False), then shows home. Clearing first stops the tree from keeping a stale
    ''' article selected.
    ''' </summary>
    Public Sub [IF]()
        Dim tmpHomePage As DC = SE().RB
        Me.LeaveNode(tmpHomePage)
        If (Me.QE() IsNot Nothing) Then
            Me.QE().KB(Nothing, False)
        End If
        Me.ShowArticle(tmpHomePage)
    End Sub

    Public Sub JF()
        Me.myBtnToolbarNext.Enabled = True
        Me.myBtnToolbarPrev.Enabled = True
        Me.myBtnToolbarFullScreen.Enabled = True
    End Sub

    Public Function KF() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the tree for articleName, using the content's CB with the full path from the root.
    ''' It then captions the contents tab with the article's RB, marks the article through YG.IB and
    ''' restores splitter and tree state. With no selectedNode the tree's JB picks the selection,
    ''' otherwise KB selects the given node.
    ''' </summary>
    Public Sub LF(ByVal articleName As String, ByVal selectedNode As DC)
        ' ******** Set the current entry that the TreeView will use to determine node state ***********
        Dim newCurrentDocInGB As DC
        Dim useFullPathFromRoot As Boolean = True

        Me.myCtrlTreeView.W(Me.myContent.CB(articleName, useFullPathFromRoot), articleName)

        newCurrentDocInGB = Me.myContent.PB(articleName, True)

        Me.myTabContents.AB = Me.myContentsTitle & EM.C(15742) & newCurrentDocInGB.RB

        Me.SetTitle(newCurrentDocInGB.UB)

        YG.IB(articleName)
        Me.SetEditDirty(False)

        Me.myAreaSplitter.NB(Me.UJ().AutoExpand, True)
        ' Pass True to the tree's EB here; RefreshContents passes False after its own rebuild.
        Me.QE().EB(True)

        If (selectedNode Is Nothing) Then
            Me.QE().JB()
        Else
            Dim vaBoolSuccess As Boolean

            vaBoolSuccess = Me.QE().KB(selectedNode, False)
        End If

    End Sub

    Public Sub MF(ByVal selectedItem As DC)
        Dim MySuccess As Boolean = Me.QE().KB(selectedItem, False)
    End Sub

    ''' <summary>
    ''' Clears the tree through IB and returns the contents tab to its bare caption.
    ''' </summary>
    Public Sub NF()

        Me.ResetPageSearch()

        Me.QE().IB()

        Me.myTabContents.AB = Me.myContentsTitle

    End Sub

    ''' <summary>
    ''' Returns True only when newPage resolves to an FC whose GC is True. Otherwise a modal message
    ''' owned by FG.A names the requested page when nothing was found, or the found page's UB when
    ''' it was found but not usable.
    ''' </summary>
    Public Function [OF](ByVal newPage As String) As Boolean
        Dim success As Boolean = False
        Dim article As DC = SE().PB(newPage, False)
        Dim result As FC = CType(article, FC)
        Dim chapter As IC = CType(result, IC)

        If (result Is Nothing) Then
            success = False
        Else
            If (result.GC) Then
                success = True
            Else
                success = False
            End If
        End If

        If (success = False) Then
            Dim news As AF
            Dim vaMessageBuf As String
            Dim vaTitle As String = EM.C(42498)

            vaMessageBuf = EM.C(42523)
            If (result Is Nothing) Then
                vaMessageBuf = vaMessageBuf & EM.C(42620) & newPage & EM.C(22634)
            Else
                vaMessageBuf = vaMessageBuf & EM.C(22634) & result.UB & EM.C(22634)
            End If

            news = New AF
            news.ShowMessage(vaTitle, vaMessageBuf)
            news.ShowDialog(FG.A)
            news.Dispose()
        End If

        If (success) Then
            success = True
            If (success = False) Then
                Application.Exit()
            End If
        End If

        Return success
    End Function

    ''' <summary>
    ''' Reloads the content with the tree's search expression N and rebuilds the tree with it. It
    ''' then tries to select the article that was current before. If that fails the tree's JB
    ''' chooses, and RefreshSelection re-renders whatever is selected.
    ''' </summary>
    Private Sub RefreshContents()

        Me.ResetPageSearch()

        Dim searchExp As String = Me.QE().N
        ' Read before the content's AB reloads, because VJ resolves the tree's selection through
        ' the content that is about to change.
        Dim prevSearchExp As String = Me.VJ().QB

        Me.myContent.AB(searchExp)

        Dim useFullPathFromRoot As Boolean = True
        Me.QE().W(Me.myContent.CB(searchExp, useFullPathFromRoot), searchExp)

        Me.QE().Visible = True

        Me.QE().EB(False)

        Dim bSuccess As Boolean = Me.SelectArticle(prevSearchExp)
        If (bSuccess = False) Then
            Me.QE().JB()
        End If

        If (Me.myAreaMainR IsNot Nothing) Then
            Me.RefreshSelection()
        End If

    End Sub

    ''' <summary>
    ''' The label always receives S.
    ''' </summary>
    Private Sub SetTitle(ByVal vsName As String)
        Dim vsDefault As String = S

        Me.myTitleTextLbl.Text = vsDefault

    End Sub

    ''' <summary>
    ''' Raised when the splitter finishes moving. Its Z is stored in the view settings' D, the same
    ''' value LF hands to the splitter's NB, and the layout is redone without RibbonLook.mcsetuptoolbar being skipped.
    ''' </summary>
    Private Sub Splitter_Done(ByVal dm As UB) Handles myAreaSplitter.W
        Me.UJ().AutoExpand = Me.myAreaSplitter.Z
        Me.RJ(False)
    End Sub

    Private Sub Splitter_Moved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles myAreaSplitter.SplitterMoved
        Me.RJ(False)
    End Sub

    ''' <summary>
    ''' Single entry point for navigating to a document. Nothing is ignored. An EC first opens the
    ''' contents view. An HC stops here. An IC is swapped for the document the content's VB returns
    ''' for it. Only a JC, KC or MC then gets a path from IB and is handed to the mode controller's
    ''' E with mode C, which switches to the reading view.
    ''' </summary>
    Public Sub TF(ByVal selDocToGB As DC)

        'NOTE: This code allows the call to be simpler (do NOT have to worry about this invalid reference case)
        If (selDocToGB Is Nothing) Then
            Exit Sub
        End If

        If (TypeOf selDocToGB Is EC) Then
            Me.ShowContents()
        End If

        If (TypeOf selDocToGB Is HC) Then
            Exit Sub

        ElseIf (TypeOf selDocToGB Is IC) Then
            ' If VB returns Nothing, none of the TypeOf tests below match, so the call does
            ' nothing further.
            selDocToGB = Me.myContent.VB(CType(selDocToGB, IC))

        End If

        If (TypeOf selDocToGB Is JC Or TypeOf selDocToGB Is KC Or TypeOf selDocToGB Is MC) Then

            Dim skipAdvance As Boolean = False
            Dim path As String = Me.SE().IB(selDocToGB, skipAdvance)

            ' Mode C's E does the actual switch. The tree selection and the ShowArticle rendering
            ' follow from it, not from TF.
            Me.RE().E(Me, FH.EH.C, path, selDocToGB)
        End If

    End Sub

    Private Sub LeaveNode(ByVal selectedNode As OC)
        Dim newCurrentDocInGB As DC

        newCurrentDocInGB = Me.myContent.PB(selectedNode)

        Me.LeaveNode(newCurrentDocInGB)
    End Sub

    ''' <summary>
    ''' Runs before a new article shows. It syncs a visible bookmark dialog, resets the tool pane
    ''' and stops narration, so voice from the previous page never overlaps the next one.
    ''' </summary>
    Private Sub LeaveNode(ByVal newCurrentDocInGB As DC)
        Me.SyncBookmarkDlg()

        Me.ResetToolPane()

        Me.StopVoice()

        Dim appMode As FH.EH

        appMode = Me.TJ()

        Select Case appMode
            Case FH.EH.A

            Case FH.EH.C

        End Select
    End Sub

    Private Sub ShowArticle(ByVal selectedNode As OC)
        Dim newCurrentDocInGB As DC

        newCurrentDocInGB = Me.myContent.PB(selectedNode)

        Me.ShowArticle(newCurrentDocInGB)

    End Sub

    ''' <summary>
    ''' Renders doc in the viewer according to the mode. In mode A, kinds I, J and M stop before
    ''' rendering, and other kinds reset the page through CK. In mode C the page goes to 1. Both XJ
    ''' calls are ignored while myNavigating is set. Only when doc is the current article does WF
    ''' fan out to history, dialogs and voice, and the nav buttons update.
    ''' </summary>
    Private Sub ShowArticle(ByVal newCurrentDocInGB As DC)
        Dim appMode As FH.EH

        'NOTE: Regardless of app mode, the object param should always be valid
        If (newCurrentDocInGB Is Nothing) Then
            Exit Sub
        End If

        appMode = Me.TJ()

        Select Case appMode
            Case FH.EH.A

                Select Case newCurrentDocInGB.OB
                    Case DC.f.C
                    Case DC.f.D
                    Case DC.f.E

                    Case DC.f.I
                        Exit Sub

                    Case DC.f.J
                        Exit Sub
                    Case DC.f.M
                        Exit Sub
                End Select

                Me.CK()

                ' FB renders the document in the right-hand viewer.
                Me.myAreaMainR.FB(newCurrentDocInGB)

            Case FH.EH.C
                Me.XJ(1)
                Me.myAreaMainR.FB(newCurrentDocInGB)

        End Select

        'Now that the datatype (and thus tab) is selected and set to right
        If (newCurrentDocInGB Is Me.VJ()) Then

            ' Mode C returns focus to the tree, so arrow keys keep reaching FG_KeyDown instead of
            ' the viewer.
            If (Me.TJ() = FH.EH.C) Then
                Me.myCtrlTreeView.Focus()
            End If

            If (Not Me.myDlgEdit Is Nothing) Then
                Me.myDlgEdit.DE(newCurrentDocInGB)
            End If

            Me.WF(newCurrentDocInGB)
            Me.UpdateNavButtons()

        ElseIf (Me.VJ() Is Nothing And Me.TJ() = FH.EH.A) Then

            ' In mode A with no tree selection the visit is still recorded, but WF's other panels
            ' are not refreshed.
            Dim curPage As Integer = Me.YJ()
            Dim newPage As Integer = Me.AK(newCurrentDocInGB)

            Me.RecordHistory(newCurrentDocInGB, curPage, newPage)
        End If

        Static nTickCounter As Integer = 0

        nTickCounter += 1

        If (nTickCounter = 5) Then
            nTickCounter = 0
        End If

    End Sub

    ''' <summary>
    ''' Fans the current document out to every page-aware part in a fixed order: history, bookmark
    ''' dialog, history panel, tool pane, text pane, voice, then YG.HB. Each gets YJ as the page and
    ''' AK as the frame. On page 4 of a kind-C document with frame 2, each receives (doc, 4, 2). A
    ''' kind-M document would receive (doc, 4, 0).
    ''' </summary>
    Public Sub WF(ByVal newCurrentDocInGB As DC)

        Dim curPage As Integer = Me.YJ()
        Dim newPage As Integer = Me.AK(newCurrentDocInGB)

        Me.RecordHistory(newCurrentDocInGB, curPage, newPage)
        Me.RefreshBookmarkDlg(newCurrentDocInGB, curPage, newPage)
        Me.UpdateHistoryPanel(newCurrentDocInGB, curPage, newPage)
        Me.RefreshToolPane(newCurrentDocInGB, curPage, newPage)
        Me.RefreshTextPane(newCurrentDocInGB, curPage, newPage)
        Me.PlayVoice(newCurrentDocInGB, curPage, newPage)

        YG.HB(newCurrentDocInGB, curPage, newPage)

    End Sub

#Region "Bookmark code"

    ''' <summary>
    ''' Loads bookmarks from dataFolder into GB, redraws the tree's state, and re-points an open
    ''' tour dialog at the current article.
    ''' </summary>
    Public Sub XF(ByVal dataFolder As String)

        Me.GB.S(dataFolder)

        If (Not Me.QE() Is Nothing) Then
            Me.QE().EB(True)
        End If

        Me.RefreshTourDlg()

    End Sub

    'NOTE: This is the before branching handler
    Public Sub YF(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles myCtrlTreeView.BeforeSelect
        'NOTE: Not while the form is being disposed
        If (Me.Disposing) Then
        Else
            ' BeforeSelect runs before the selection moves, so narration stops and the dialogs
            ' sync before ZF shows the new node. LeaveNode's shown steps do not depend on which
            ' document the node resolves to.
            Me.LeaveNode(CType(e.Node, OC))
        End If
    End Sub

    'NOTE: This is the after branching handler
    Public Sub ZF(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles myCtrlTreeView.AfterSelect
        'NOTE: Not while the form is being disposed
        If (Me.Disposing) Then
        Else
            ' AfterSelect renders the node that is now selected. Every tree node is cast to OC.
            Me.ShowArticle(CType(e.Node, OC))
        End If
    End Sub

#End Region

#Region "Tour Dialog code"

    ''' <summary>
    ''' Creates the tour dialog when it is missing or disposed, otherwise focuses the existing one.
    ''' Either way it then points the dialog at the article named by YF.D.U. Setting Owner keeps the
    ''' dialog above the form and minimises it with the form. It stays out of the taskbar.
    ''' </summary>
    Private Sub ShowTourDlg()

        If (Me.myTourDlg Is Nothing OrElse Me.myTourDlg.IsDisposed) Then
            Me.myTourDlg = New VF

            Me.myTourDlg.ShowInTaskbar = False

            Me.myTourDlg.Owner = Me
            Me.myTourDlg.DB()
            Me.myTourDlg.Show()

        Else
            Me.myTourDlg.Focus()
        End If

        Dim currentArticleName As String = Global.A.YF.D.NotesUrl
        Me.myTourDlg.EB(currentArticleName)

    End Sub

    ''' <summary>
    ''' Closing a modeless form disposes it, so CG then reports False and the next ShowTourDlg
    ''' builds a new dialog.
    ''' </summary>
    Private Sub CloseTourDlg()
        If (Not Me.myTourDlg Is Nothing) Then
            If Me.myTourDlg.IsDisposed Then
                'Continue/pass through
            Else
                Me.myTourDlg.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True while a tour dialog exists and is not disposed. FG_KeyDown then sends the paging keys
    ''' to GB.W and GB.Y instead of paging the article.
    ''' </summary>
    Public Function CG() As Boolean
        Dim vbResult As Boolean = Me.myTourDlg Is Nothing OrElse Me.myTourDlg.IsDisposed
        Return Not vbResult
    End Function

    ''' <summary>
    ''' Re-points a live tour dialog at the current article; a missing or disposed dialog is left
    ''' alone.
    ''' </summary>
    Private Sub RefreshTourDlg()
        If (Not Me.myTourDlg Is Nothing) Then
            If Me.myTourDlg.IsDisposed Then
                'Continue/pass through
            Else
                Dim currentArticleName As String = Global.A.YF.D.NotesUrl
                Me.myTourDlg.EB(currentArticleName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the visit to myHistory together with the current visit source and both page numbers. A
    ''' visible history dialog is refreshed at once through BG.
    ''' </summary>
    Private Sub RecordHistory(ByVal articleCollection As DC, ByVal prevPage As Integer, ByVal newPage As Integer)
        Dim visitSource As DatasetItem.ParentKind

        visitSource = Me.myVisitSource
        Me.myHistory.D(visitSource, articleCollection, prevPage, newPage)

        If (Not Me.myHistoryDlg Is Nothing) Then
            If Me.myHistoryDlg.Visible Then
                Me.myHistoryDlg.ShowData()
            End If
        End If

    End Sub

#End Region

#Region "History Dialog code"

    ''' <summary>
    ''' Same create-or-focus pattern as the tour dialog. BG runs in both branches, so the list is
    ''' current even when an existing dialog is only focused.
    ''' </summary>
    Private Sub ShowHistoryDlg()
        If (Me.myHistoryDlg Is Nothing OrElse Me.myHistoryDlg.IsDisposed) Then
            Me.myHistoryDlg = New SF

            Me.myHistoryDlg.ShowInTaskbar = False

            Me.myHistoryDlg.Owner = Me
            Me.myHistoryDlg.myShowEnabling()
            Me.myHistoryDlg.Show()

        Else
            Me.myHistoryDlg.Focus()
        End If
        Me.myHistoryDlg.ShowData()
    End Sub

    ''' <summary>
    ''' Resolves the history entry's N path. A path that no longer resolves is ignored. XJ and ZJ
    ''' restore the entry's page V and frame W before myNavigating is set, because XJ ignores writes
    ''' while it is True. TF then navigates without ShowArticle resetting that page.
    ''' </summary>
    Private Sub HistoryDlg_Selected(ByVal selHist As DatasetItem) Handles myHistoryDlg.PageSelected
        Dim selDocToGB As DC

        Dim xlatPath As String = selHist.Name
        selDocToGB = Me.myContent.PB(xlatPath, True)
        If (Not selDocToGB Is Nothing) Then
            Me.XJ(selHist.Length)
            Me.ZJ(selHist.Scale)

            Me.myNavigating = True
            Me.myVisitSource = DatasetItem.ParentKind.Table
            Me.TF(selDocToGB)
            Me.myVisitSource = DatasetItem.ParentKind.Table
            Me.myNavigating = False

        End If
    End Sub

#End Region

#Region "Bookmark dialog code"

    Private Sub InitBookmarks()
        Dim pathCollection As String = cmcFiles.MD
        ' Loads the stored bookmarks into GB through U.
        Me.GB.U()
    End Sub

    ''' <summary>
    ''' Updates the bookmark dialog only while it is visible, passing the current visit source, the
    ''' article and the page.
    ''' </summary>
    Private Sub RefreshBookmarkDlg(ByVal homeArticle As DC, ByVal prevPage As Integer, ByVal curPage As Integer)
        If (Me.myBookmarkDlg IsNot Nothing) Then
            If Me.myBookmarkDlg.Visible Then
                Dim sourceType As DatasetItem.ParentKind

                sourceType = Me.myVisitSource
                Me.myBookmarkDlg.DG(sourceType, homeArticle, prevPage)
            End If

        End If
    End Sub

    ''' <summary>
    ''' When YF.J is set, a message names the item from YF.M and the function returns False, so the
    ''' + key is not marked handled. Otherwise GB.V adds the bookmark, a visible dialog reloads
    ''' through BG, and the result is True.
    ''' </summary>
    Private Function AddBookmark() As Boolean
        Dim result As Boolean = False

        If (Global.A.YF.J) Then

            Dim dn As String = Global.A.YF.M

            Me.HK(EM.C(42625) & dn)
            System.Windows.Forms.MessageBox.Show(EM.C(42680) & dn, EM.C(39496))
        Else
            result = True

            GB.V()

            If (Me.myBookmarkDlg IsNot Nothing) AndAlso (Me.myBookmarkDlg.Visible) Then

                Dim pg As Integer = Me.YJ()
                Me.myBookmarkDlg.BG()

            End If
        End If
        Return result
    End Function

    Private Sub SyncBookmarkDlg()
        If (Not Me.myBookmarkDlg Is Nothing) Then
            If Me.myBookmarkDlg.Visible Then
                ' Hands the dialog its own EG back through FG before the selection moves away.
                Me.myBookmarkDlg.FG(Me.myBookmarkDlg.EG)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same create-or-focus pattern as the other dialogs. QG runs every time, then the dialog is
    ''' filled with the current article and page through RefreshBookmarkDlg.
    ''' </summary>
    Private Sub ShowBookmarkDlg()
        If (Me.myBookmarkDlg Is Nothing) OrElse (Me.myBookmarkDlg.IsDisposed) Then
            Me.myBookmarkDlg = New [OF]

            Me.myBookmarkDlg.ShowInTaskbar = False

            Me.myBookmarkDlg.Owner = Me

            Me.myBookmarkDlg.CG()
            Me.myBookmarkDlg.Show()
        Else
            Me.myBookmarkDlg.Focus()
        End If
        Me.myBookmarkDlg.QG()

        'Allow the bookmark dialog to update with the current page
        Dim pg As Integer = Me.YJ()
        Dim npg As Integer = Me.AK(Me.VJ())
        Me.RefreshBookmarkDlg(Me.VJ(), pg, npg)
    End Sub

    Private Sub BookmarkDlg_Selected(ByVal selGraph As DatasetItem) Handles myBookmarkDlg.WF
        Me.NG(selGraph)
    End Sub

    ''' <summary>
    ''' Navigates to a bookmark in the same way as a history selection, restoring page V and frame
    ''' W. The visit is tagged D, so history and panels can tell it came from a bookmark. The source
    ''' is reset to A afterwards.
    ''' </summary>
    Public Sub NG(ByVal selGraph As DatasetItem)
        Dim selDocToGB As DC

        Dim xlatPath As String = selGraph.Name
        selDocToGB = Me.myContent.PB(xlatPath, True)
        If (Not selDocToGB Is Nothing) Then
            Me.XJ(selGraph.Length)
            Me.ZJ(selGraph.Scale)

            Me.myNavigating = True
            Me.myVisitSource = DatasetItem.ParentKind.Results
            Me.TF(selDocToGB)
            Me.myVisitSource = DatasetItem.ParentKind.Table
            Me.myNavigating = False

        End If
    End Sub

    ''' <summary>
    ''' Shows the reprint dialog set up for static or non-static targets. The [IF] object is built
    ''' from the dialog's O before the dialog is disposed.
    ''' </summary>
    Private Sub PrintPages(ByVal targetIsStatic As Boolean)
        Dim dlgReprint As HF = New HF

        dlgReprint.U(targetIsStatic)

        Dim vaResult As DialogResult

        vaResult = dlgReprint.ShowDialog()

        Dim pr As [IF] = New [IF](dlgReprint.O)

        dlgReprint.Dispose()

        Dim success As Boolean = False
        Dim errMsg As String = ""

        success = False
        errMsg = EM.C(42739)

        If (success = False) Then
            ' The message appears only when pr.S is True. Its title switches to a second text for
            ' the static case.
            If (pr.S) Then
                Dim dlgTitle1 As String = EM.C(42836)

                If (targetIsStatic) Then
                    dlgTitle1 = EM.C(42865)
                End If

                Dim vaMessageBuf As String
                Dim vaTitle As String = dlgTitle1

                vaMessageBuf = errMsg

                Dim vaIdResourceDlg As AF

                vaIdResourceDlg = New AF
                vaIdResourceDlg.ShowMessage(vaTitle, vaMessageBuf)

                Dim vaDlgResult As DialogResult

                vaDlgResult = vaIdResourceDlg.ShowDialog()
                vaIdResourceDlg.Dispose()

            End If
        End If

    End Sub

#End Region

#Region "Page capture"

    ''' <summary>
    ''' Screen rectangle of the viewer minus its edges: 10 px on the left, 9 on the right, 3 on top
    ''' and 4 at the bottom. A viewer at screen (200, 50) sized 608 by 507 gives Rectangle(210, 53,
    ''' 589, 500).
    ''' </summary>
    Private Function GetCaptureArea() As System.Drawing.Rectangle
        Dim result As Rectangle
        Dim brArea As Point
        Dim brSize As Size

        brArea = Me.myAreaMainR.PointToScreen(New Point(0, 0))
        brSize = Me.myAreaMainR.Size

        Dim intOffsetX As Integer = 10
        Dim intOffsetY As Integer = 9

        Dim intPadY As Integer = 3
        Dim intPadX As Integer = 4

        result = New Rectangle(brArea.X + intOffsetX, brArea.Y + intPadY, brSize.Width - (intOffsetX + intOffsetY), brSize.Height - (intPadY + intPadX))

        Return result
    End Function

    ''' <summary>
    ''' Walks every track 1..SB and page 1..TB(track) of the content. It navigates to each page
    ''' whose GC is True and captures it. It stops as soon as the search box text differs from its
    ''' value at the start, so typing into the box ends a long run.
    ''' </summary>
    Private Sub CaptureAll(ByVal staticDocs As Boolean)
        Dim selDocToGB As DC
        Dim pageCount As Integer
        Dim bufText As String
        Dim isActionSuccessOK As Boolean
        Dim trackCount As Integer
        Dim selectedTextArticleDoc As String
        Dim btnW As FC

        Dim selectedTextMinimum As String = Me.myBtnToolbarSearch.Z

        isActionSuccessOK = False

        trackCount = Me.SE().SB

        For tr As Integer = 1 To trackCount
            pageCount = Me.SE().TB(tr)

            For pg As Integer = 1 To pageCount
                btnW = Me.SE().UB(tr, pg)

                If (btnW.GC) Then
                    selectedTextArticleDoc = btnW.TB
                    selDocToGB = Me.myContent.PB(selectedTextArticleDoc, True)

                    Me.myNavigating = True
                    Me.myVisitSource = DatasetItem.ParentKind.Table

                    Me.TF(selDocToGB)
                    Me.myNavigating = False

                    ' DoEvents lets the viewer paint the new page before capture, and lets
                    ' keystrokes reach the search box so the text check can see them.
                    Application.DoEvents()

                    Me.CaptureCurrent(staticDocs)
                    Application.DoEvents()

                    bufText = Me.myBtnToolbarSearch.Z()
                    isActionSuccessOK = Not (String.Compare(selectedTextMinimum, bufText) = 0)
                    If (isActionSuccessOK) Then
                        Return
                    End If

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' In mode A it shows contents and captures the current target once per frame index. In mode C
    ''' it walks forward through the tree from the current article, capturing each one. For static
    ''' captures the folder m comes from the starting article's TB through PD, and the walk runs
    ''' only while RC accepts it. Non-static captures always proceed with an empty m.
    ''' </summary>
    Private Sub CaptureCurrent(ByVal btStatic As Boolean)
        Dim currentTarget As DC
        Dim m As String
        Dim saveImage As Boolean
        Dim clickPt As Rectangle = Me.GetCaptureArea()

        m = ""
        saveImage = False

        Dim warrantedPNum As Integer = 1
        Dim frameIndex As Integer = 0
        Dim albumCount As Integer
        Dim chapter As MC
        Dim selectedTextMinimum As String
        Dim searchTextChanged As Boolean
        Dim chapterCount As Integer
        Dim selectedTextArticleDoc As String
        Dim startText As String
        Dim newText As String

        Select Case Me.TJ()
            Case FH.EH.A
                Me.ShowContents()
                currentTarget = Me.VJ()
                If (btStatic) Then
                    m = cmcFiles.PD(currentTarget.TB)
                    saveImage = cmcFiles.RC(m)
                Else
                    m = ""
                    saveImage = True
                End If

                albumCount = Me.SE().SB()
                warrantedPNum = Me.YJ()
                For frameIndex = 0 To albumCount
                    Me.CapturePage(btStatic, currentTarget, warrantedPNum, frameIndex, m, clickPt)
                Next

            Case FH.EH.C
                selectedTextMinimum = Me.SE().IB(Me.VJ(), False)
                selectedTextArticleDoc = selectedTextMinimum

                currentTarget = Me.myContent.PB(selectedTextArticleDoc, True)

                If (btStatic) Then
                    m = cmcFiles.PD(currentTarget.TB)
                    saveImage = cmcFiles.RC(m)
                Else
                    m = ""
                    saveImage = True
                End If

                startText = Me.myBtnToolbarSearch.Z()
                searchTextChanged = False
                ' The walk stops when there is no next article, the target is Nothing, or the
                ' search box text has changed.
                Do While (saveImage And Not (currentTarget Is Nothing) And Not searchTextChanged)

                    Select Case currentTarget.OB
                        Case DC.f.C

                        Case DC.f.D
                        Case DC.f.E

                        Case DC.f.I
                            frameIndex = 0
                            warrantedPNum = 1

                            Me.CapturePage(btStatic, currentTarget, warrantedPNum, frameIndex, m, clickPt)

                        Case DC.f.J
                            frameIndex = 0
                            warrantedPNum = 1

                            Me.CapturePage(btStatic, currentTarget, warrantedPNum, frameIndex, m, clickPt)
                        Case DC.f.M
                            frameIndex = 0
                            chapter = CType(currentTarget, MC)
                            ' A kind-M chapter is captured once per page. With XC = 3 that is
                            ' pages 1, 2 and 3, all at frame 0.
                            chapterCount = chapter.XC
                            For warrantedPNum = 1 To chapterCount
                                Me.CapturePage(btStatic, currentTarget, warrantedPNum, frameIndex, m, clickPt)
                            Next

                    End Select

                    ' Selects the next article through SE().GB and, since selectOnly is False, the
                    ' tree's KB. VJ then reads the tree's new selection as the next target.
                    saveImage = Me.SelectNext(currentTarget, False)
                    If saveImage Then
                        currentTarget = Me.VJ()
                        newText = Me.myBtnToolbarSearch.Z()
                        searchTextChanged = Not (String.Compare(startText, newText) = 0)
                    End If

                Loop

        End Select
    End Sub

    ''' <summary>
    ''' Sets the page and frame, then navigates with myNavigating held so ShowArticle keeps them.
    ''' DoEvents lets the viewer repaint and a beep marks the moment. Only when usingFullNames is
    ''' True is the screen region passed to IH.O under the name m plus OD(TB, frame, page).
    ''' </summary>
    Private Sub CapturePage(ByVal usingFullNames As Boolean, ByVal currentTarget As DC, ByVal warrantedPNum As Integer, ByVal fourth As Integer, ByVal m As String, ByVal clickPt As Rectangle)
        Me.XJ(warrantedPNum)

        Me.ZJ(fourth)

        Me.myNavigating = True
        Me.myVisitSource = DatasetItem.ParentKind.Table

        Me.TF(currentTarget)
        Me.myNavigating = False
        Application.DoEvents()

        'NOTE: An audible signal at the moment of capture
        Beep()

        If (usingFullNames) Then

            Dim relFName As String
            relFName = m & cmcFiles.OD(currentTarget.TB, fourth, warrantedPNum)
            Global.A.IH.O(clickPt.Left, clickPt.Top, clickPt.Width, clickPt.Height, relFName)
        End If

    End Sub

    'Submit the current page as questionable
    Private Sub SubmitPageComments()
        Dim success As Boolean
        Dim vaPageTitle As String
        Dim vaAppVersion As String
        Dim vaPageId As String
        Dim vaExtra1 As String
        Dim vaExtra2 As String
        Dim amErrMsg As String
        Dim vaEmailFormat As String = EM.C(42892)
        Dim vaTextNowAsString As String
        Dim vaEmailNotes As String = EM.C(42939)
        Dim doc As DC

        Dim isNow As DateTime = Now
        vaTextNowAsString = isNow.ToString(EM.C(43030))

        vaPageTitle = EM.C(43055)
        vaAppVersion = EM.C(43074)
        vaPageId = EM.C(43093)
        vaExtra1 = EM.C(43116)
        vaExtra2 = EM.C(43129)

        success = False
        amErrMsg = ""
        success = False
        amErrMsg = EM.C(43146)

        vaExtra1 = EM.C(43253)
        vaExtra2 = EM.C(43253)

        If (success) Then

            doc = Me.VJ()

            Dim app As String = MG.CompatibilityModeVersionText
            vaPageTitle = doc.RB()
            ' A page with an empty RB title falls back to its TB in upper case.
            If (vaPageTitle.Length = 0) Then
                vaPageTitle = doc.TB.ToUpper
            End If

            vaAppVersion = app
            vaPageId = doc.TB

            ' The placeholders of vaEmailFormat are filled in order: notes, title, version, page
            ' id, two extras, then the timestamp twice.
            Dim emailBody As String = String.Format(vaEmailFormat, vaEmailNotes, vaPageTitle, vaAppVersion, vaPageId, vaExtra1, vaExtra2, vaTextNowAsString, vaTextNowAsString)

            cmcFiles.VC(emailBody)

        Else

            Dim title As String = EM.C(8833)
            Dim msg As String = amErrMsg

            Dim f As AF = New AF
            f.ShowMessage(title, msg)
            f.ShowDialog()
            f.Dispose()
        End If

    End Sub

#End Region

    Private Sub UpdateHistoryPanel(ByVal homeArticle As DC, ByVal prevPage As Integer, ByVal curPage As Integer)
        If (HB IsNot Nothing) Then
            HB.D(homeArticle, prevPage, curPage)
        End If
    End Sub

    ''' <summary>
    ''' Same create-or-focus pattern as the other dialogs. BG refreshes the results every time the
    ''' dialog is shown.
    ''' </summary>
    Private Sub ShowSearchDlg()
        If (Me.mySearchDlg Is Nothing OrElse Me.mySearchDlg.IsDisposed) Then
            Me.mySearchDlg = New UF

            Me.mySearchDlg.ShowInTaskbar = False

            Me.mySearchDlg.Owner = Me

            Me.mySearchDlg.CG()
            Me.mySearchDlg.Show()

        Else
            Me.mySearchDlg.Focus()
        End If
        Me.mySearchDlg.BG()
    End Sub

    ''' <summary>
    ''' Same page-restoring navigation as a history selection, but the visit is tagged C as coming
    ''' from search.
    ''' </summary>
    Private Sub SearchDlg_Selected(ByVal selTrace As DatasetItem) Handles mySearchDlg.WF
        Dim selDocToGB As DC

        Dim xlatPath As String = selTrace.Name
        selDocToGB = Me.myContent.PB(xlatPath, True)
        If (Not selDocToGB Is Nothing) Then
            Me.XJ(selTrace.Length)
            Me.ZJ(selTrace.Scale)

            Me.myNavigating = True
            Me.myVisitSource = DatasetItem.ParentKind.Info

            Me.TF(selDocToGB)
            Me.myVisitSource = DatasetItem.ParentKind.Table
            Me.myNavigating = False

        End If
    End Sub

    Private Sub InitSearch()
        Dim searchParams As String
        searchParams = cmcFiles.LD

        ' The search settings path LD is handed to the extras object's O.
        Me.myExtras.O(searchParams)

        ' The history panel HB keeps its list in BG.A and takes its texts from the extras list AG.D
        ' that O has just loaded.
        BG.A = New DatasetItemCollection
        Me.HB = New BG

    End Sub

    Private Sub RefreshToolPane(ByVal homeArticle As DC, ByVal prevPage As Integer, ByVal curPage As Integer)
        If (Not Me.myToolPane Is Nothing) Then
            Me.myToolPane.Z(homeArticle, prevPage, curPage)
        End If
    End Sub

    Private Sub ResetToolPane()
        If (Not Me.myToolPane Is Nothing) Then
            Me.myToolPane.AB()
        End If
    End Sub

    ''' <summary>
    ''' Public version of the selection handlers for a TC entry: page and frame are restored, the
    ''' visit is tagged A, and a beep follows a successful jump.
    ''' </summary>
    Public Sub AH(ByVal selTrace As DatasetItem)
        Dim selDocToGB As DC

        Dim xlatPath As String = selTrace.Name
        selDocToGB = Me.myContent.PB(xlatPath, True)
        If (Not selDocToGB Is Nothing) Then
            Me.XJ(selTrace.Length)
            Me.ZJ(selTrace.Scale)

            Me.myNavigating = True
            Me.myVisitSource = DatasetItem.ParentKind.Table

            Me.TF(selDocToGB)

            Me.myVisitSource = DatasetItem.ParentKind.Table
            Me.myNavigating = False
            'NOTE: Audible beep will do
            Beep()
        End If
    End Sub

#Region "Voice by Ogg file"

    ''' <summary>
    ''' Narration is set up only when UG.S is True. Both timers are placed in the components
    ''' container, created here when the designer left it Nothing, so the form's Dispose releases
    ''' them. The voice button starts disabled through UI(False).
    ''' </summary>
    Private Sub InitVoice()

        ' *********** Audio Pronunciation Variables ************** 
        If (UG.S) Then
            myVoicePlayer = New LD

            If (Me.components Is Nothing) Then
                Me.components = New System.ComponentModel.Container
            End If
            Me.myVoiceByOggTimer1 = New System.Windows.Forms.Timer(Me.components)
            ' The timers start disabled. Timer 1 checks the player every 500 ms and timer 3 every
            ' 99 ms.
            Me.myVoiceByOggTimer1.Interval = 500

            Me.myVoiceByOggTimer3 = New System.Windows.Forms.Timer(Me.components)
            Me.myVoiceByOggTimer3.Interval = 99

            Me.UI(False)

        Else
            myVoicePlayer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Hands the article and its page numbers to the player. Nothing happens when narration is off
    ''' or the player was never made.
    ''' </summary>
    Private Sub PlayVoice(ByVal selectedArticle As DC, ByVal prevPage As Integer, ByVal curPage As Integer)

        If (UG.S AndAlso (Not myVoicePlayer Is Nothing)) Then
            myVoicePlayer.mcPlayMedia(selectedArticle, prevPage, curPage)
        End If

    End Sub

    Private Sub StopVoice()

        If (UG.S) Then
            If (Not myVoicePlayer Is Nothing) Then
                myVoicePlayer.mcStop()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the current article, page YJ and frame AK to the player's mcPlay along with CB.
    ''' </summary>
    Private Sub LoadVoice(ByVal CB As Boolean)

        If (Not myVoicePlayer Is Nothing) Then

            Dim selArticlePage As Integer = Me.YJ()
            Dim prevPage As Integer

            prevPage = Me.AK(Me.VJ())
            myVoicePlayer.mcPlay(Me.VJ(), selArticlePage, prevPage, CB)

        End If

    End Sub

    ''' <summary>
    ''' Each tick asks the player for its state (mcIntReturn). When isPropCopied reports it finished,
    ''' both timers stop and mcGetEmbededErrorNumber reports its error, if any. The page is stored in myVoicePage whether or not it finished.
    ''' </summary>
    Private Sub VoiceTimer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myVoiceByOggTimer1.Tick
        If (UG.S) Then
            Dim thePage As Integer = myVoicePlayer.mcIntReturn()
            If (myVoicePlayer.isPropCopied(thePage)) Then
                myVoiceByOggTimer1.Enabled = False
                Me.myVoiceByOggTimer3.Enabled = False
                myVoicePlayer.mcGetEmbededErrorNumber(thePage)
            End If
            Me.myVoicePage = thePage
        End If
    End Sub

    ''' <summary>
    ''' Polls the player's canPlay every 99 ms, and once it is set calls mcResume and stops only this timer.
    ''' </summary>
    Private Sub VoiceTimer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles myVoiceByOggTimer3.Tick
        If (UG.S) Then
            If (myVoicePlayer.canPlay) Then
                myVoicePlayer.mcResume()
                Me.myVoiceByOggTimer3.Enabled = False
            End If

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Starts with the 3D flag disabled and the interactive flag cleared.
    ''' </summary>
    Private Sub InitStatusFlags()
        Me.IH(False)
        Me.JH("")
    End Sub

    'NOTE: Detect3D code
    Public Sub IH(ByVal verticalHorizontalFix As Boolean)
        Me.myCtrlFlagDetect3D.Enabled = verticalHorizontalFix
    End Sub

    ''' <summary>
    ''' The interactive flag shows buf through U and is enabled only when buf is non-empty; a
    ''' Nothing buf fails at Length.
    ''' </summary>
    Public Sub JH(ByVal buf As String)
        Me.myCtrlFlagInteractive.U(buf)

        Me.myCtrlFlagInteractive.Enabled = (buf.Length > 0)

    End Sub

    Public Sub KH(ByVal v As String)
    End Sub

    Private Sub SetEditDirty(ByVal editStatChange As Boolean)
        Me.myCtrlEditIsDirty.Text = ""
    End Sub

    Private Sub ResetPageSearch()
    End Sub

    Public Sub NH()
    End Sub

    ''' <summary>
    ''' Gives the text pane the visit source, the article and the page.
    ''' </summary>
    Private Sub RefreshTextPane(ByVal homePg As DC, ByVal prevPage As Integer, ByVal curPage As Integer)

        If (Not Me.myTextPane Is Nothing) Then
            Dim visitSource As DatasetItem.ParentKind

            visitSource = Me.myVisitSource

            Me.myTextPane.Y(visitSource, homePg, prevPage)
        End If

    End Sub

    ''' <summary>
    ''' Navigates to selTopic as a popup. label, not selTopic, is the name SetPopupArticle resolves
    ''' and stores. It is set before TF so navigation controls are already disabled when the page
    ''' shows. An empty or unresolved selTopic does nothing.
    ''' </summary>
    Public Sub PH(ByVal selTopic As String, ByVal label As String)

        If (selTopic.Length > 0) Then

            Dim selDocToGB As DC = Me.SE().PB(selTopic, True)
            If (Not selDocToGB Is Nothing) Then

                Me.SetPopupArticle(label)

                Me.TF(selDocToGB)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaves popup mode and re-navigates to the popup's article when isPreCreated is True, or
    ''' otherwise to the current article. Clearing the popup first re-enables the navigation
    ''' controls before TF runs.
    ''' </summary>
    Public Sub QH(ByVal isPreCreated As Boolean)
        Dim topic2 As String = ""

        If (isPreCreated) Then
            topic2 = Me.myPopupArticle.TB
        Else
            topic2 = Me.VJ().TB
        End If
        If (topic2.Length > 0) Then
            Dim c2 As DC = Me.SE().PB(topic2, True)
            If (Not c2 Is Nothing) Then
                Me.SetPopupArticle("")

                Me.TF(c2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-empty name stores whatever PB returns. If that is Nothing, TE treats it as no popup.
    ''' An empty name clears the popup. Either way the navigation controls are updated.
    ''' </summary>
    Private Sub SetPopupArticle(ByVal newString As String)
        If (newString.Length > 0) Then
            Dim curArticle As DC = Me.SE().PB(newString, True)

            Me.myPopupArticle = curArticle
        Else

            Me.myPopupArticle = Nothing

        End If

        Me.UpdateNavCommands()
    End Sub

#Region "Search Navigation Buttons section"

    ''' <summary>
    ''' Enables or disables the tree, tool pane, paging, contents and search controls together
    ''' according to popup state. Each visible dialog is then told to refresh its own state, through
    ''' DB for the tour dialog and CG for the others.
    ''' </summary>
    Private Sub UpdateNavCommands()

        Dim SearchNavCmdAvail As Boolean = Not Me.TE()

        Me.myCtrlTreeView.Enabled = SearchNavCmdAvail
        myToolPane.Enabled = SearchNavCmdAvail

        Me.myBtnToolbarPrev.Enabled = SearchNavCmdAvail
        Me.myBtnToolbarNext.Enabled = SearchNavCmdAvail
        Me.myBtnToolbarContents.Enabled = SearchNavCmdAvail
        Me.myBtnToolbarSearch.Enabled = SearchNavCmdAvail

        If (Not Me.myHistoryDlg Is Nothing) Then
            If Me.myHistoryDlg.Visible() Then
                Me.myHistoryDlg.myShowEnabling()
            End If
        End If

        If (Not Me.myBookmarkDlg Is Nothing) Then
            If Me.myBookmarkDlg.Visible() Then
                Me.myBookmarkDlg.CG()
            End If
        End If

        If (Not Me.mySearchDlg Is Nothing) Then
            If Me.mySearchDlg.Visible() Then
                Me.mySearchDlg.CG()
            End If
        End If

        If (Not Me.myTourDlg Is Nothing) Then
            If Me.myTourDlg.Visible() Then
                Me.myTourDlg.DB()
            End If
        End If

    End Sub

#End Region

#Region "Update code"

    Private Sub CheckForUpdate()
        Dim changeDropped As Boolean
        Dim ip As UG.TG
        Dim msgText1 As String = EM.C(43256)
        Dim msgText2 As String = EM.C(43365)
        Dim msgText3 As String = EM.C(43486)
        changeDropped = False
        Dim msgText4 As String = EM.C(43597)

        ' UG.W gives the status that ReportVersion turns into a text label.
        ip = UG.W
        Me.ReportVersion(ip)
    End Sub

    ''' <summary>
    ''' Builds a version report and hands it to cmcFiles.VC. The report carries app version MG.CompatibilityModeVersionText,
    ''' path MG.CurrentVersion, a status text chosen from ip, an id string and a flag text set when UG.S is True.
    ''' </summary>
    Private Sub ReportVersion(ByVal ip As UG.TG)
        Dim prdrlNum As Integer
        Dim pgRevId As Boolean
        Dim msg As String
        Dim sf As String
        Dim premio As String
        Dim pvNo As String
        Dim doc2 As String = EM.C(43628)
        Dim releaseNote As String
        Dim appPageVersion As String
        Dim oth As String
        Dim releaseDate As String
        Dim doc1 As String = EM.C(43719)
        Dim desktopPageVersion As String = MG.CompatibilityModeVersionText
        Dim styleDesktopPageDirectory As String = MG.CurrentVersion

        pgRevId = UG.S

        prdrlNum = UG.N

        releaseNote = EM.C(11456)
        releaseDate = EM.C(11456)
        pvNo = EM.C(34838)
        appPageVersion = EM.C(34838)

        releaseNote = EM.C(43253)
        releaseDate = EM.C(43253)

        appPageVersion = VG.V

        oth = EM.C(1639)
        Select Case ip
            Case UG.TG.A
                oth = EM.C(43820)

            Case UG.TG.C
                oth = EM.C(43823)

            Case UG.TG.D
                oth = EM.C(43253)

            Case UG.TG.E
                oth = EM.C(43826)
            Case Else
                'Do nothing

        End Select

        ' Hex gives upper-case digits and PadLeft only pads. UG.N = 255 gives "00FF", while 74565
        ' gives "12345" unchanged.
        sf = Hex(prdrlNum).PadLeft(4, "0"c)

        ' The id continues with a separator, pvNo and then VG.V, both upper-cased.
        sf = sf & EM.C(43829) & pvNo.ToUpper
        sf = sf & EM.C(43832) & appPageVersion.ToUpper

        premio = EM.C(11456)
        If (pgRevId) Then
            premio = EM.C(9867)
        End If

        msg = String.Format(doc2, doc1, desktopPageVersion, styleDesktopPageDirectory, releaseNote, releaseDate, oth, sf, premio)
        cmcFiles.VC(msg)
    End Sub

#End Region

    Private Sub ShowContents()
        ' The mode controller's D performs the switch to the contents view.
        Me.RE().D(Me)
    End Sub

    Private Sub BtnContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarContents.Click
        Me.ShowContents()
    End Sub

    ''' <summary>
    ''' Returns False when there is no current document or the content's DB finds no previous one.
    ''' Otherwise the content's GB decides. When selectOnly is False the tree also selects the
    ''' previous document through KB. UpdateNavButtons passes True to learn whether a move is
    ''' possible without selecting it in the tree.
    ''' </summary>
    Private Function SelectPrevious(ByVal currentDoc As DC, ByVal selectOnly As Boolean) As Boolean
        Dim success As Boolean = False

        If (currentDoc Is Nothing) Then
            Return success
        End If

        Dim prevDoc As DC = Me.SE().DB(currentDoc)
        If (prevDoc Is Nothing) Then
            Return success
        End If

        success = Me.SE().GB(currentDoc, prevDoc)
        If (success And Not selectOnly) Then
            Dim bSuccess As Boolean = Me.QE().KB(prevDoc, selectOnly)
        End If

        Return success
    End Function

    ''' <summary>
    ''' Mirror of SelectPrevious, using the content's EB to find the following document.
    ''' </summary>
    Private Function SelectNext(ByVal currentDoc As DC, ByVal selectOnly As Boolean) As Boolean
        Dim success As Boolean = False

        If (currentDoc Is Nothing) Then
            Return success
        End If

        Dim nextDoc As DC = Me.SE().EB(currentDoc)
        If (nextDoc Is Nothing) Then
            Return success
        End If

        success = Me.SE().GB(currentDoc, nextDoc)
        If (success And Not selectOnly) Then
            Me.QE().KB(nextDoc, selectOnly)
        End If

        Return success
    End Function

    ''' <summary>
    ''' Finds the article by name through FB and selects it in the tree. An unknown name returns
    ''' False, and RefreshContents then lets the tree's JB choose instead.
    ''' </summary>
    Private Function SelectArticle(ByVal articleName As String) As Boolean
        Dim success As Boolean = False

        Dim foundDoc As DC = Me.SE().FB(articleName)
        If (foundDoc Is Nothing) Then
            Return success
        End If

        Return Me.QE().KB(foundDoc, False)
    End Function

    ''' <summary>
    ''' Paging buttons are off while a popup is shown and always off in mode A. In mode C they
    ''' reflect whether a previous or next article exists for the tree's selected node.
    ''' </summary>
    Private Sub UpdateNavButtons()
        Dim navAvail As Boolean = Not Me.TE()

        If (navAvail) Then
            Select Case Me.TJ()
                Case FH.EH.A
                    Me.myBtnToolbarPrev.Enabled = False
                    Me.myBtnToolbarNext.Enabled = False

                Case FH.EH.C
                    Dim selNode As OC = Me.QE().NB
                    Dim selDoc As DC = Me.myContent.PB(selNode)
                    Me.myBtnToolbarPrev.Enabled = Me.SelectPrevious(selDoc, True)
                    Me.myBtnToolbarNext.Enabled = Me.SelectNext(selDoc, True)

                Case Else
            End Select
        Else
            Me.myBtnToolbarPrev.Enabled = False
            Me.myBtnToolbarNext.Enabled = False
        End If
    End Sub

    Private Sub BtnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarPrev.Click
        Me.GoPrevious()
    End Sub

    ''' <summary>
    ''' Acts only when the button is enabled, so the keyboard path obeys the same rules as the
    ''' toolbar. It returns True in mode C even if the move fails, which marks the key as handled.
    ''' </summary>
    Private Function GoPrevious() As Boolean
        Dim success As Boolean = False

        If (Me.myBtnToolbarPrev.Enabled) Then
            Select Case Me.TJ()
                Case FH.EH.A

                Case FH.EH.C
                    Dim selNode As OC = Me.QE().NB
                    Dim selDoc As DC = Me.myContent.PB(selNode)
                    Me.SelectPrevious(selDoc, False)
                    success = True

                Case Else
            End Select
        End If

        Return success
    End Function

    Private Sub BtnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarNext.Click
        Dim success As Boolean = Me.GoNext()
    End Sub

    ''' <summary>
    ''' Same rules as GoPrevious, moving forward.
    ''' </summary>
    Private Function GoNext() As Boolean
        Dim success As Boolean = False

        If (Me.myBtnToolbarNext.Enabled) Then
            Select Case Me.TJ()
                Case FH.EH.A

                Case FH.EH.C
                    Dim selNode As OC = Me.QE().NB
                    Dim selDoc As DC = Me.myContent.PB(selNode)
                    Dim bSuccess As Boolean = Me.SelectNext(selDoc, False)
                    success = True

                Case Else
            End Select
        End If

        Return success
    End Function

    Private Sub BtnHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarHistory.Click
        Me.ShowHistoryDlg()
    End Sub

    Private Sub BtnBookmark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarBookmark.Click
        Me.ShowBookmarkDlg()
    End Sub

    ''' <summary>
    ''' Applies font changes only on OK, when mdlgFs_FontChanged or mdlgFs_ColorChanged reports a
    ''' change and mdlgFs_Result returns settings. mdlgFs_FontChanged is then passed on through QJ.
    ''' </summary>
    Public Sub HI()
        Dim dlgFonts As dlgSampleMultiple = New dlgSampleMultiple
        Dim fontSettings As KF = Me.UJ().getTextFrameFormatSettings()

        dlgFonts.mdlgIni_SearchOptionSample(fontSettings)
        If (dlgFonts.ShowDialog(Me) = DialogResult.OK) Then
            If (dlgFonts.mdlgFs_FontChanged() Or dlgFonts.mdlgFs_ColorChanged()) Then
                fontSettings = dlgFonts.mdlgFs_Result()
                If (fontSettings IsNot Nothing) Then
                    Me.UJ().setTextFrameFormatSettings(fontSettings)
                    Me.QJ(dlgFonts.mdlgFs_FontChanged())
                End If
            End If
        End If
        dlgFonts.Dispose()
    End Sub

    ''' <summary>
    ''' On OK a non-Nothing result replaces myViewSettings. It is pushed to the viewer and notebook
    ''' only when isCanceling reports that this is needed.
    ''' </summary>
    Private Sub BtnTools_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnTitleTools.Click
        Dim dlgTools As BF = New BF

        dlgTools.putDialogData(Me.myViewSettings)
        If (dlgTools.ShowDialog(Me) = DialogResult.OK) Then
            Dim newSettings As GF = dlgTools._newTextFrame
            If (newSettings IsNot Nothing) Then
                Me.myViewSettings = newSettings
                If (dlgTools.isCanceling()) Then
                    Me.JI()
                End If
            End If
        End If
        dlgTools.Dispose()
    End Sub

    ''' <summary>
    ''' Pushes the current view settings to the viewer's GB and the notebook's D. Every settings
    ''' change ends here.
    ''' </summary>
    Public Sub JI()
        Me.myAreaMainR.GB(Me.myViewSettings)
        myNotebook.D(Me.myViewSettings)
    End Sub

    ''' <summary>
    ''' Resets the settings through setDefaults and lets KG.ApplyColorTheme read them before they
    ''' are reapplied.
    ''' </summary>
    Public Sub KI()
        Me.myViewSettings.setDefaults()
        KG.ApplyColorTheme(Me.myViewSettings)
        Me.JI()
    End Sub

    Public Sub LI(ByVal value As Integer)
        Me.myViewSettings.SetTextFrameSize(value)
        Me.JI()
    End Sub

    Public Sub MI()
        Me.myViewSettings.ToggleIsSeries()
        Me.JI()
    End Sub

    Public Sub NI()
        Me.myViewSettings.ClearIsSeries()
        Me.JI()
    End Sub

    Private Sub ResetViewSettings()
        Global.A.GF.ToggleIsTextFrameTypeVisible()
        Me.RefreshPage()
    End Sub

    Private Sub BtnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnTitleRefresh.Click
        Me.RefreshPage()
    End Sub

    ''' <summary>
    ''' myNavigating is held during the refresh so page writes from the rebuild keep the current
    ''' page. Mode C rebuilds the content and tree through RefreshContents.
    ''' </summary>
    Private Sub RefreshPage()
        Me.myNavigating = True

        Select Case Me.TJ()
            Case FH.EH.A
                Me.HK(EM.C(43837))

            Case FH.EH.C
                Me.RefreshContents()

        End Select

        Me.myNavigating = False
    End Sub

    Private Sub BtnFullScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarFullScreen.Click
        Dim handled As Boolean = Me.ToggleFullScreen(False)
    End Sub

    ''' <summary>
    ''' Works only in mode C. A keyboard toggle also sets the toolbar button through DB(True), since
    ''' the button did not receive the click. The result tells FG_KeyDown whether the key was
    ''' handled.
    ''' </summary>
    Private Function ToggleFullScreen(ByVal fromKeyboard As Boolean) As Boolean
        Dim success As Boolean = False

        Select Case Me.TJ()
            Case FH.EH.A

            Case FH.EH.C
                myFullScreen.M()
                If (fromKeyboard) Then
                    Me.myBtnToolbarFullScreen.DB(True)
                End If
                success = True

        End Select

        Return success
    End Function

    ''' <summary>
    ''' GF.IB runs first, then the current article is narrated again from its current page and
    ''' frame.
    ''' </summary>
    Private Sub BtnVoice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnToolbarVoice.Click
        Global.A.GF.ToggleIsDateStampPt()

        Dim curPage As Integer = Me.YJ()
        Dim newPage As Integer = Me.AK(Me.VJ())

        Me.PlayVoice(Me.VJ(), curPage, newPage)
    End Sub

    Public Sub UI(ByVal m As Boolean)
        Me.myBtnToolbarVoice.Enabled = m
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnTitleHelp.Click
        Me.ShowHelpTopics()
    End Sub

#Region "Help Dialog code"
    ''' <summary>
    ''' Opens the help file named by the help provider at its table of contents.
    ''' </summary>
    Private Sub ShowHelpTopics()
        System.Windows.Forms.Help.ShowHelp(Me, Me.myHelpProvider.HelpNamespace, HelpNavigator.TableOfContents)
    End Sub
#End Region

    ''' <summary>
    ''' The content's NB runs the query with the shared search engine, and the search dialog then
    ''' shows the results.
    ''' </summary>
    Private Sub StartSearch(ByVal prompt As String)
        Me.SE().NB(prompt, Me.mySearchEngine)

        Me.ShowSearchDlg()
    End Sub

#Region "search button event handlers"

    ''' <summary>
    ''' Tries three readings of the submitted text in order and stops at the first that navigates.
    ''' First, text starting with EM.C(14799) with EM.C(828) after its first character becomes a
    ''' lower-case path. Second, text starting with EM.C(43883) and longer than 4 characters is
    ''' looked up from its fourth character. Third, a direct QB lookup. Empty text is ignored.
    ''' </summary>
    Private Sub SearchBox_Submit(ByVal p1 As String) Handles myBtnToolbarSearch.Y
        If p1 = String.Empty Then Exit Sub

        Dim isNavChapProcessed As Boolean = False
        If (Not isNavChapProcessed) Then

            If (p1.StartsWith(EM.C(14799))) And (p1.IndexOf(EM.C(828)) > 0) Then

                Dim selDocToGB As DC

                Dim xlatPathSeg1 As String = p1.Substring(1).ToLower()
                ' The first character is dropped and the rest lower-cased. EM.C(43876) is placed
                ' in front and every EM.C(828) becomes EM.C(43829).
                Dim xlatPath As String = EM.C(43876) & xlatPathSeg1.Replace(EM.C(828), EM.C(43829))

                selDocToGB = Me.myContent.PB(xlatPath, True)
                If (Not selDocToGB Is Nothing) Then
                    isNavChapProcessed = True
                    Me.TF(selDocToGB)
                End If
            End If
        End If

        If (Not isNavChapProcessed) Then

            If (p1.ToLower.StartsWith(EM.C(43883))) And (p1.Length > 4) Then

                Dim selDocToGB As DC

                Dim xlatPath As String = p1.Substring(3)

                selDocToGB = Me.myContent.PB(xlatPath, True)
                If (Not selDocToGB Is Nothing) Then
                    isNavChapProcessed = True
                    Me.TF(selDocToGB)
                End If
            End If

        End If

        If (isNavChapProcessed = False) Then

            ' The lookup uses the trimmed, upper-cased text. No match, or a match of kind D,
            ' starts a full search. Any other match is opened directly.
            Dim newCurrentDocInGB As DC = Me.myContent.QB(p1.Trim.ToUpper)

            If (newCurrentDocInGB Is Nothing) Then
                Me.StartSearch(p1)
                isNavChapProcessed = True

            ElseIf (newCurrentDocInGB.OB = DC.f.D) Then
                Me.StartSearch(p1)
                isNavChapProcessed = True
            Else
                isNavChapProcessed = True
                Me.TF(newCurrentDocInGB)

            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Dispatches menu commands. Commands that set noURL to False end with a message box naming the
    ''' command and p1. That covers cmdViewWinSearch and any command not listed.
    ''' </summary>
    Private Sub Menu_Command(ByVal cmd As YB.mceCommands, ByVal p1 As String) Handles myMenu.mnuCommand
        Dim noURL As Boolean = True
        Dim method As String
        Select Case cmd
            Case YB.mceCommands.cmdFileExit
                Me.QuitApplication()
            Case YB.mceCommands.cmdFileUpdate
                Me.CheckForUpdate()

            Case YB.mceCommands.cmdFilePrintChapter
                Me.PrintPages(True)

            Case YB.mceCommands.cmdFilePrintBm
                Me.PrintPages(False)

            Case YB.mceCommands.cmdFileToc
                Me.ShowContents()

            Case YB.mceCommands.cmdFileChapter
                Dim arg As String = p1
                ' p1 names the chapter that the mode controller opens in mode C.
                Me.RE().E(Me, FH.EH.C, arg, Nothing)

            Case YB.mceCommands.cmdViewWinSearch
                noURL = False

            Case YB.mceCommands.cmdViewWinHistory
                Me.myBtnToolbarHistory.PerformClick()

            Case YB.mceCommands.cmdViewWinBookmarks
                Me.myBtnToolbarBookmark.PerformClick()

            Case YB.mceCommands.cmdViewPageTitleChk

                ' Each view checkbox inverts one view setting and calls RJ(True). That reapplies
                ' the layout without RibbonLook.mcsetuptoolbar. EK reads the same four flags back as bits.
                UJ().ShowPageTitle = Not UJ().ShowPageTitle
                Me.RJ(True)

            Case YB.mceCommands.cmdViewPageTextChk

                UJ().ShowPageText = Not UJ().ShowPageText
                Me.RJ(True)

            Case YB.mceCommands.cmdViewPagePathChk

                UJ().ShowPagePath = Not UJ().ShowPagePath
                Me.RJ(True)

            Case YB.mceCommands.cmdViewNodeChapterChk

                UJ().AutoExpandPageNumber = Not UJ().AutoExpandPageNumber
                Me.RJ(True)

            Case YB.mceCommands.cmdViewPaneNavigationChk

                ' The flag is inverted before the splitter's MB runs, so MB sees the new value.
                UJ().AutoExpand = Not UJ().AutoExpand
                Me.myAreaSplitter.MB()

            Case YB.mceCommands.cmdViewBookmarkTourChk
                ' The tour opens when p1 starts with EM.C(43890), in any case, and closes
                ' otherwise.
                Dim cmnd0 As Boolean = p1.ToLower.StartsWith(EM.C(43890))
                If (cmnd0) Then
                    Me.ShowTourDlg()
                Else
                    Me.CloseTourDlg()
                End If

            Case YB.mceCommands.cmdEditBmAdd
                Dim success As Boolean = Me.AddBookmark()

            Case YB.mceCommands.cmdOpenFolderBm
                cmcFiles.TC()

            Case YB.mceCommands.cmdToolsContributePageComments

                Me.SubmitPageComments()

            Case YB.mceCommands.cmdHelpTopics

                Me.ShowHelpTopics()

            Case YB.mceCommands.cmdHelpGlossary
                method = cmcFiles.LB

                System.Windows.Forms.Help.ShowHelp(Me, myHelpProvider.HelpNamespace, HelpNavigator.Topic, method)
            Case YB.mceCommands.cmdHelpAbout

                Dim tf As PE = New PE

                Dim vaResult As DialogResult

                vaResult = tf.ShowDialog(Me)
                tf.Dispose()

            Case YB.mceCommands.cmdHelpWeb
                Dim cmnd0 As String = cmcFiles.BB
                ' Each web command opens cmcFiles.HD joined with its item through cmcFiles.UC.
                cmcFiles.UC(cmcFiles.HD & cmnd0)

            Case YB.mceCommands.cmdHelpSupport
                Dim cmnd0 As String = cmcFiles.CB
                cmcFiles.UC(cmcFiles.HD & cmnd0)

            Case YB.mceCommands.cmdHelpSuggest
                Dim cmnd0 As String = cmcFiles.DB
                cmcFiles.UC(cmcFiles.HD & cmnd0)

            Case YB.mceCommands.cmdHelpAckSeltezo
                Dim cmnd0 As String = cmcFiles.EB
                cmcFiles.UC(cmcFiles.HD & cmnd0)

            Case YB.mceCommands.cmdHelpPurchase
                Dim cmnd0 As String = cmcFiles.GB
                cmcFiles.UC(cmcFiles.HD & cmnd0)

            Case YB.mceCommands.cmdHelpEnterLicense

                ' Only state D of EG.E shows the dialog from EG.D. When its BF returns True the
                ' application quits.
                Select Case EG.E
                    Case EG.DG.C

                    Case EG.DG.D
                        Dim vaDlg1 As CH
                        Dim bAuthenticOK As Boolean

                        vaDlg1 = EG.D
                        bAuthenticOK = vaDlg1.BF()

                        If (bAuthenticOK) Then
                            Me.QuitApplication()
                        End If

                    Case Else
                        'Do nothing

                End Select

            Case YB.mceCommands.cmdOptFonts
                Me.HI()

            Case YB.mceCommands.cmdOptPageIdChk
                UJ().Visible = Not UJ().Visible
                Me.RJ(True)

            Case YB.mceCommands.cmdOptPageGlossaryChk
                UJ().ShowPageDimensions = Not UJ().ShowPageDimensions
                Me.RJ(True)

            Case Else
                noURL = False
        End Select

        If (Not noURL) Then

            Dim vaTitle As String
            Dim vaMessageBuf As String

            vaTitle = EM.C(43893)
            vaMessageBuf = ""
            vaMessageBuf = vaMessageBuf & cmd.ToString() & EM.C(43928) & p1 & EM.C(43933)

            System.Windows.Forms.MessageBox.Show(vaMessageBuf, vaTitle)
        End If
    End Sub

#Region "Forms related Button click handlers"

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnFrmClose.Click
        'NOTE: Quit the application
        Me.QuitApplication()
    End Sub

    ''' <summary>
    ''' The resize grip is disabled while maximised, then the layout is recalculated for the new
    ''' viewer width.
    ''' </summary>
    Private Sub BtnMaximize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnFrmMaximize.Click

        If (Me.WindowState = FormWindowState.Maximized) Then

            Me.WindowState = FormWindowState.Normal
            Me.myBtnFrmResize.Enabled = True
        Else

            Me.WindowState = FormWindowState.Maximized
            Me.myBtnFrmResize.Enabled = False
        End If

        Me.RJ(False)

    End Sub

    Private Sub BtnMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBtnFrmMinimize.Click

        Me.WindowState = FormWindowState.Minimized
    End Sub

#End Region

#Region "Keyboard controls"

    ''' <summary>
    ''' In mode C on a kind-M chapter, jumps to its last page XC when the current page is lower. It
    ''' records the move through WF, then renders. MoveBack calls it after GoPrevious, so stepping
    ''' back from the first page of one chapter lands on the last page of the previous one. With XC
    ''' = 5 that is page 5.
    ''' </summary>
    Private Function GoLastPage() As Boolean
        Dim success As Boolean = False
        Dim appMode As FH.EH

        appMode = Me.TJ()
        Select Case appMode
            Case FH.EH.A

            Case FH.EH.C
                Dim vpJGList As DC = Me.VJ()

                Dim curPage As Integer = Me.YJ()
                Dim prevPage As Integer

                If (vpJGList.OB = DC.f.M) Then

                    Dim vpMC As MC = CType(vpJGList, MC)
                    prevPage = vpMC.XC()

                    If (curPage < prevPage) Then
                        Dim newPage As Integer

                        newPage = (prevPage)
                        Me.XJ(newPage)
                        Me.WF(vpJGList)

                        Me.myAreaMainR.FB(vpJGList)

                        success = True

                    End If
                End If

        End Select
        Return success
    End Function

    ''' <summary>
    ''' Advances one page within a kind-M chapter: page 3 of 5 becomes 4. At the last page, or for
    ''' any other kind, it returns False so MoveForward falls back to GoNext.
    ''' </summary>
    Private Function GoNextPage() As Boolean
        Dim success As Boolean = False
        Dim appMode As FH.EH

        appMode = Me.TJ()
        Select Case appMode
            Case FH.EH.A

            Case FH.EH.C
                Dim vpJGList As DC = Me.VJ()
                Dim curPage As Integer = Me.YJ()
                Dim prevPage As Integer

                If (vpJGList.OB = DC.f.M) Then
                    Dim vpMC As MC = CType(vpJGList, MC)
                    prevPage = vpMC.XC()

                    If (curPage < prevPage) Then
                        Dim newPage As Integer

                        newPage = curPage + 1
                        Me.XJ(newPage)
                        Me.WF(vpJGList)

                        Me.myAreaMainR.FB(vpJGList)
                        success = True

                    End If
                End If
        End Select
        Return success
    End Function

    ''' <summary>
    ''' Steps back one page while the page is above 1. On page 1 it returns False and MoveBack moves
    ''' to the previous article instead.
    ''' </summary>
    Private Function GoPreviousPage() As Boolean
        Dim success As Boolean = False
        Dim appMode As FH.EH

        appMode = Me.TJ()
        Select Case appMode
            Case FH.EH.A

            Case FH.EH.C
                Dim vpJGList As DC = Me.VJ()
                Dim curPage As Integer = Me.YJ()

                If (vpJGList.OB = DC.f.M) Then

                    If (curPage > 1) Then
                        Dim newPage As Integer

                        newPage = curPage - 1
                        Me.XJ(newPage)
                        Me.WF(vpJGList)

                        Me.myAreaMainR.FB(vpJGList)

                        success = True

                    End If
                End If

        End Select
        Return success
    End Function

    Private Function MoveForward() As Boolean
        Dim success As Boolean = Me.GoNextPage()

        If (Not success) Then
            success = Me.GoNext()
        End If

        Return success
    End Function

    ''' <summary>
    ''' The result is GoPrevious's. GoLastPage only positions the newly selected chapter.
    ''' </summary>
    Private Function MoveBack() As Boolean

        Dim success As Boolean = Me.GoPreviousPage()

        If (Not success) Then
            success = Me.GoPrevious()

            If (success) Then
                Dim bSuccess As Boolean = Me.GoLastPage()
            End If

        End If

        Return success
    End Function

    'NOTE: Input controls that keep their own keys
    Private Function IsInputFocused() As Boolean

        ' The search box WB and the tool pane RB keep their own keys. Because KeyPreview sends
        ' keys to the form first, FG_KeyDown returns early for them.
        If (Not (Me.ActiveControl Is Nothing)) Then
            If (TypeOf (Me.ActiveControl) Is WB) Then
                Return True
            End If

            If (TypeOf (Me.ActiveControl) Is RB) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' With KeyPreview on, this sees keys before the focused control. Left, PageUp, Right, Space
    ''' and PageDown page the article, or step GB while a tour dialog is open. The bracket keys open
    ''' the path the content's WB or XB gives for the current article; an empty path leaves the key
    ''' unhandled. Setting Handled does not suppress a following KeyPress.
    ''' </summary>
    Private Sub FG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If (Me.IsInputFocused()) Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Left, Keys.Prior

                If (Me.CG()) Then
                    GB.W()

                    e.Handled = True
                Else
                    e.Handled = Me.MoveBack()
                End If

            Case Keys.Right, Keys.Space, Keys.Next
                If (Me.CG()) Then
                    GB.Y()

                    e.Handled = True
                Else
                    e.Handled = Me.MoveForward()
                End If

            Case Keys.OemOpenBrackets
                Dim path As String

                Dim articleGCRef As String = Me.SE().IB(Me.VJ(), False)

                path = Me.SE().WB(articleGCRef)
                If (path.Length > 0) Then
                    Me.RE().E(Me, FH.EH.C, path, Nothing)
                    e.Handled = True
                End If

            Case Keys.OemCloseBrackets
                Dim path As String

                Dim articleGCRef As String = Me.SE().IB(Me.VJ(), False)

                path = Me.SE().XB(articleGCRef)
                If (path.Length > 0) Then

                    Me.RE().E(Me, FH.EH.C, path, Nothing)
                    e.Handled = True
                End If

            Case Keys.F
                e.Handled = Me.ToggleFullScreen(True)

            Case Keys.X
                Me.NH()
                e.Handled = True

            Case Keys.Add, Keys.Oemplus
                e.Handled = Me.AddBookmark()

            Case Keys.D9
                Me.myExtras.S()
                e.Handled = True

            Case Keys.D0
                Me.myExtras.U()
                e.Handled = True

            Case Keys.Oemcomma
                GB.W()
                e.Handled = True

            Case Keys.OemPeriod
                GB.Y()
                e.Handled = True

            Case Else
                'Do nothing
        End Select
    End Sub

#End Region

#Region "Mouse handlers for code used for title bar"

    ''' <summary>
    ''' Ends a title drag. The last outline is drawn once more, which erases it because reversible
    ''' frames invert the screen. The form then moves to the outline's corner.
    ''' </summary>
    Private Sub Title_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myTitleTextLbl.MouseUp, myTitleTextPic.MouseUp, myAreaTitle.MouseUp, MyBase.MouseUp
        Me.myDragging = False

        ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)

        Me.SetDesktopLocation(Me.myDragFrame.Left, Me.myDragFrame.Top)

    End Sub

    Private Sub Title_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myTitleTextLbl.MouseMove, myTitleTextPic.MouseMove, myAreaTitle.MouseMove, MyBase.MouseMove
        If Me.myDragging Then
            ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
            ' The outline follows the cursor's offset from the press point. Pressing at (100, 10)
            ' and moving to (160, 30) with the form at (200, 100) puts it at (260, 120). The old
            ' outline is erased before the new one is drawn.
            Me.myDragFrame = New Rectangle((e.X - Me.myDragStart.X) + Me.Left, (e.Y - Me.myDragStart.Y) + Me.Top, Me.Width, Me.Height)
            ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
        End If
    End Sub

    ''' <summary>
    ''' Starts a title drag at the form's current bounds and draws the first outline, which
    ''' MouseMove and MouseUp later erase.
    ''' </summary>
    Private Sub Title_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myTitleTextLbl.MouseDown, myTitleTextPic.MouseDown, myAreaTitle.MouseDown, MyBase.MouseDown
        Me.myDragging = True

        Me.myDragStart = New System.Drawing.Point(e.X, e.Y)
        Me.myDragFrame = Me.Bounds

        ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
    End Sub

#End Region

#Region "Mouse handlers for code used for Resize button"

    Private Sub Resize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myBtnFrmResize.MouseMove
        If Me.myResizing Then
            ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
            Me.myDragFrame = New Rectangle(Me.Left, Me.Top, Me.Width + (e.X - Me.myDragStart.X), Me.Height + (e.Y - Me.myDragStart.Y))
            ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
        End If
    End Sub

    ''' <summary>
    ''' Starts a grip drag using the same myDragStart and myDragFrame bookkeeping as the title drag.
    ''' </summary>
    Private Sub Resize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myBtnFrmResize.MouseDown
        Me.myResizing = True

        Me.myDragStart = New System.Drawing.Point(e.X, e.Y)
        Me.myDragFrame = Me.Bounds

        ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
    End Sub

    Private Sub Resize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myBtnFrmResize.MouseUp
        Me.myResizing = False

        ControlPaint.DrawReversibleFrame(Me.myDragFrame, Me.BackColor, FrameStyle.Thick)
        Me.SetBounds(0, 0, Me.myDragFrame.Width, Me.myDragFrame.Height, BoundsSpecified.Size)

        Me.RJ(False)
    End Sub

#End Region

    ''' <summary>
    ''' Passes the font dialog's BC flag to the viewer's HB.
    ''' </summary>
    Public Sub QJ(ByVal zoomHBit As Boolean)
        Me.myAreaMainR.HB(zoomHBit)
    End Sub

    ''' <summary>
    ''' Picks the layout class for the viewer's current width, then lets the viewer apply it through
    ''' IB. RibbonLook.mcsetuptoolbar runs only when prevMCB is False.
    ''' </summary>
    Public Sub RJ(ByVal prevMCB As Boolean)

        Dim reload As Boolean = Me.UpdateLayout(Me.myAreaMainR.Width)
        Me.myAreaMainR.IB(prevMCB)
        If (prevMCB = False) Then
            RibbonLook.mcsetuptoolbar(Me, False)
        End If

    End Sub

    ''' <summary>
    ''' Maps the width to a layout class: below 600 gives A, 600 to 1000 inclusive gives C, and
    ''' anything wider gives D. So 599 gives A, 600 and 1000 give C, and 1001 gives D. Without view
    ''' settings it returns False.
    ''' </summary>
    Private Function UpdateLayout(ByVal xDimension As Integer) As Boolean
        Dim reload As Boolean = False
        Dim viewSettings As GF = UJ()

        If (viewSettings Is Nothing) Then
            Return reload
        End If
        Dim ip As Integer = xDimension

        Select Case ip
            Case Is < 600
                reload = viewSettings.SetLevel(Global.A.GF.CF.PageDefaults)

            Case 600 To 1000
                reload = viewSettings.SetLevel(Global.A.GF.CF.SiteDefaults)
            Case Else
                reload = viewSettings.SetLevel(Global.A.GF.CF.Output)
        End Select

        Return reload

    End Function

    ''' <summary>
    ''' Reports mode A until the mode controller exists and after KK clears it.
    ''' </summary>
    Public Function TJ() As FH.EH

        If (Me.myModeController Is Nothing) Then
            Return FH.EH.A
        End If

        Return Me.myModeController.C

    End Function

    Public Function UJ() As GF
        Return Me.myViewSettings
    End Function

    ''' <summary>
    ''' The current article. In mode C it is the tree's selected node. In mode A there is no
    ''' selection, so the home article RB stands in. In mode C with nothing selected it is Nothing.
    ''' </summary>
    Public Function VJ() As DC

        Dim selectedOCNode As OC
        selectedOCNode = WJ()

        If (selectedOCNode Is Nothing) Then
            If (TJ() = FH.EH.A) Then
                Return Me.SE().RB
            Else
                Return Nothing
            End If

        Else
            Return Me.myContent.PB(selectedOCNode)
        End If
    End Function

    ''' <summary>
    ''' Only mode C has a tree selection that counts.
    ''' </summary>
    Public Function WJ() As OC
        Dim appMode As FH.EH

        If (Me.myModeController Is Nothing) Then
            Return Nothing
        End If
        appMode = Me.TJ()
        Select Case appMode
            Case FH.EH.A
                Return Nothing
            Case FH.EH.C
                Return Me.QE().NB
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Ignored while myNavigating is True, so a page set before navigation survives ShowArticle.
    ''' </summary>
    Public Sub XJ(ByVal prevPage As Integer)
        If (Not Me.myNavigating) Then
            Me.myCurrentPage = prevPage
        End If
    End Sub

    Public Function YJ() As Integer
        Return Me.myCurrentPage
    End Function

    ''' <summary>
    ''' Unconditional, unlike XJ.
    ''' </summary>
    Public Sub ZJ(ByVal newVal As Integer)
        Me.myFrameIndex = newVal
    End Sub

    ''' <summary>
    ''' Only kind-C articles report the frame index; all others report 0.
    ''' </summary>
    Public Function AK(ByVal newCurrentDocInGB As DC) As Integer
        If (newCurrentDocInGB.OB = DC.f.C) Then
            Return myFrameIndex
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads the viewer's JB into the frame index and returns it.
    ''' </summary>
    Public Function BK() As Integer
        Dim ip As Integer
        ip = Me.myAreaMainR.JB
        Me.ZJ(ip)
        Return Me.myFrameIndex
    End Function

    ''' <summary>
    ''' Resets the page to -1 unless navigating, and writes the existing frame index back unchanged.
    ''' </summary>
    Private Sub CK()
        Dim aNewPage As Integer = -1

        Dim prevPage As Integer = Me.myFrameIndex

        Me.XJ(aNewPage)
        Me.ZJ(prevPage)
    End Sub

    ''' <summary>
    ''' Bit 0 is the view settings' D. Bits 1 to 3 are the JB of the contents, details and extra
    ''' tabs, in that order.
    ''' </summary>
    Public Function DK() As System.Collections.BitArray
        Dim result As BitArray

        result = New BitArray(4, False)

        result.[Set](0, Me.UJ().AutoExpand)
        result.[Set](1, Me.myTabContents.JB)
        result.[Set](2, Me.myTabDetails.JB)
        result.[Set](3, Me.myTabExtra.JB)

        Return result
    End Function

    ''' <summary>
    ''' The four view flags I, J, M and N, in the order the title, text, path and chapter menu
    ''' checkboxes toggle them.
    ''' </summary>
    Public Function EK() As System.Collections.BitArray
        Dim result As BitArray

        result = New BitArray(4, False)

        result.[Set](0, Me.UJ().ShowPageTitle)
        result.[Set](1, Me.UJ().ShowPageText)
        result.[Set](2, Me.UJ().ShowPagePath)
        result.[Set](3, Me.UJ().AutoExpandPageNumber)

        Return result
    End Function

    Public Function FK() As Boolean
        Return Me.myModeFlag
    End Function

    ''' <summary>
    ''' Re-renders the tree's currently selected node.
    ''' </summary>
    Private Sub RefreshSelection()
        Me.ShowArticle(Me.WJ())
    End Sub

    Public Sub HK(ByVal msg As String)
    End Sub

    ''' <summary>
    ''' Raises the form's ControlRemoved handling for ctrl without taking it out of the Controls
    ''' collection.
    ''' </summary>
    Public Sub IK(ByVal ctrl As Control)
        Me.OnControlRemoved(New ControlEventArgs(ctrl))
    End Sub

    ''' <summary>
    ''' Leaves the current node so narration stops and the bookmark dialog syncs. KH.C then pairs
    ''' with the KH.A call made in InitInstance before the form closes.
    ''' </summary>
    Private Sub QuitApplication()

        Me.ResetPageSearch()
        Me.LeaveNode(Me.WJ())

        Global.A.KH.C()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Called from Dispose before the component container is disposed. It shuts down history,
    ''' bookmarks, search, extras, HB, content and notebook, and sets their fields to Nothing. It
    ''' finishes with RibbonLook.mcRemoveCorners on both main areas. Afterwards GB is Nothing and TJ reports mode A.
    ''' </summary>
    Public Sub KK()
        Me.myHistory.E()
        Me.myHistory = Nothing

        Me.GB.Z()
        Me.GB = Nothing

        Me.mySearchEngine.J()
        Me.mySearchEngine = Nothing
        Me.myExtras.V()
        Me.myExtras = Nothing

        If (HB IsNot Nothing) Then
            HB.E()
            HB = Nothing
        End If

        Me.myMenu = Nothing

        Me.myModeController = Nothing

        myContent.FC()
        myNotebook.M()

        myNotebook = Nothing

        Dim ctrl As System.Windows.Forms.Control = Me.myAreaMainL
        RibbonLook.mcRemoveCorners(ctrl)
        ctrl = Me.myAreaMainR
        RibbonLook.mcRemoveCorners(ctrl)

    End Sub

End Class
