Imports System.Xml
Imports Telsavex.mc.mcGlobals

''' <summary>
''' Keeps at most one HE strip at the top and a set of ZD children below it. W rebuilds both
''' from XML, and HE events decide which ZD is shown. JB and Y later read the same children back
''' by finding them by type in Controls, not through stored references.
''' </summary>
Public Class AE

    ''' <summary>
    ''' Left and top margins of the HE strip. CreateButtons places the strip at (2, 2) and makes
    ''' it Me.Width minus 4 wide.
    ''' </summary>
    Private num_g_yOffset_top As Integer = 2
    Private num_g_xOffset_left As Integer = 2
    ''' <summary>
    ''' Gap between the bottom of the strip and the first ZD. A one-row strip of height 45 at
    ''' Top 2 puts the content at 2 + 45 + 4 = 51.
    ''' </summary>
    Private num_g_yOffset_Buttonbuttons As Integer = 4
    ''' <summary>
    ''' SetPaths fills these during W and FillMyNode hands them to every ZD, so they must be set
    ''' before any ZD is made. Y also returns NavButtontag.
    ''' </summary>
    Private str_g_NavButtonText As String
    Private str_g_NavButtonImage As String
    Private NavButtontag As String
    Private str_g_ButtonMouseOver As String
    Private str_g_ButtonDisabled As String

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below follow whatever HE is assigned. It is
    ''' Nothing whenever there is no strip, and W checks for that before using it.
    ''' </summary>
    Private WithEvents myButtons As HE

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        SetStyle()
    End Sub

    '************************************************************************************************
    ' SetStyle( )
    '************************************************************************************************
    Private Sub SetStyle()

        Me.BackColor = KG.OutlineBlack

        myButtons = Nothing
    End Sub

    '************************************************************************************************
    ' Y( ) : Gets the screen rectangle of the content panel.
    '************************************************************************************************
    Public Sub Y(ByRef outPanelTag As String, ByRef ret_rectangle As Rectangle, ByRef ll_CancelButtonHeight As Integer, ByRef ls_ShowCancelButton As Integer)
        ' Results come back only through the ByRef arguments. The two integers are zeroed
        ' first, so callers get 0 when there is no HE or no visible ZD.
        outPanelTag = NavButtontag

        ll_CancelButtonHeight = 0
        ls_ShowCancelButton = 0

        Dim ctl As Control
        Dim ctlTmpButtons As HE
        Dim ctlTmpPanel As ZD
        Dim pt_location As Point
        Dim sz_size As Size

        For Each ctl In Controls
            If TypeOf ctl Is HE Then
                ctlTmpButtons = CType(ctl, HE)
                ' Holds the number of child controls in the strip, counting buttons and
                ' separators, not a pixel height.
                ll_CancelButtonHeight = ctlTmpButtons.Controls.Count
            ElseIf TypeOf ctl Is ZD Then
                ctlTmpPanel = CType(ctl, ZD)

                'Setting Bounds
                pt_location = ctlTmpPanel.PointToScreen(New Point(0, 0))            ' GET THE POS
                ' Each ZD overwrites the rectangle, so the last one in Controls sets it.
                ' FillMyNode gives all ZDs of one load the same bounds, so any of them
                ' describes the content area.
                sz_size = ctlTmpPanel.Size
                ret_rectangle.Location = pt_location
                ret_rectangle.Size = sz_size
                ' Tag holds the id given in FillMyNode. Only the visible ZD's id is reported,
                ' so the result stays 0 when none is visible.
                Dim ls_State = CType(ctl.Tag, Integer)
                If ctl.Visible Then
                    ls_ShowCancelButton = ls_State
                End If
            End If
        Next

        '   SUBTRACT THE FRAME W & H FROM PANEL HEIGHT & WIDTH
        ret_rectangle.Offset(3, 3)
        ' Together with the Offset above, this trims 3 pixels from every side. For example, a
        ' ZD at screen (100, 200) sized 400x300 yields (103, 203) sized 394x294.
        ret_rectangle.Width -= 3 + 3
        ret_rectangle.Height -= 3 + 3

    End Sub

    ''' <summary>
    ''' Hides every ZD first. Afterwards exactly one ZD is visible if one has the id, and none
    ''' is visible if none has it.
    ''' </summary>
    Private Sub ShowPanel(ByVal iPanelId As Integer)
        HidePanels()
        Me.ShowOnePanel(iPanelId)
    End Sub


    Private Sub HidePanels()
        Dim tmppnl As System.Windows.Forms.Control
        For Each tmppnl In Me.Controls
            If TypeOf tmppnl Is ZD Then
                tmppnl.Visible = False
            End If
        Next
    End Sub



    ''' <summary>
    ''' Does not hide the other ZDs, and is called directly only from W when a single ZD with id
    ''' 0 exists. It returns at the first match, so with duplicate ids only the ZD earliest in
    ''' Controls is shown.
    ''' </summary>
    Private Sub ShowOnePanel(ByVal iPanelId As Integer)
        Dim tmppnl As System.Windows.Forms.Control
        For Each tmppnl In Me.Controls
            If TypeOf tmppnl Is ZD Then
                Dim panelId As Integer = CType(tmppnl.Tag, Integer)
                If panelId = iPanelId Then
                    Dim tmpxpnl As ZD = CType(tmppnl, ZD)
                    tmpxpnl.EB()
                    tmppnl.Visible = True
                    tmppnl.BringToFront()
                    Me.Visible = True
                    Me.BringToFront()
                    Return
                End If
            End If
        Next
    End Sub

#Region " W( ) "
    '************************************************************************************************
    ' W( ) : Loads a module.
    '************************************************************************************************
    Public Sub W(ByVal obj As MC, ByVal moduleId As Integer)
        ' The previous strip and ZDs are removed first, so calling W again replaces the module
        ' instead of stacking a second one on top.
        Me.Cursor = Cursors.WaitCursor
        ClearControls()

        Dim ls_ModuleFilePath As String = ""
        ' Only mode A reads a path for moduleId. The other listed modes use fixed files, and a
        ' mode not listed leaves the path empty.
        Dim tpmode As UG.SG = UG.Y(obj)
        Select Case tpmode
            Case UG.SG.A
                ls_ModuleFilePath = obj.ZC(moduleId)
            Case UG.SG.C
                ls_ModuleFilePath = OH.BJ(cmcFiles.SB)
            Case UG.SG.D
                ls_ModuleFilePath = OH.BJ(cmcFiles.TB)
            Case UG.SG.E
                ls_ModuleFilePath = OH.BJ(cmcFiles.UB)
            Case UG.SG.I
                ls_ModuleFilePath = OH.BJ(cmcFiles.VB)
            Case UG.SG.J
                ls_ModuleFilePath = OH.BJ(cmcFiles.WB)
            Case UG.SG.M
                ls_ModuleFilePath = OH.BJ(cmcFiles.XB)

        End Select
        Dim tp_mode As FG = FG.A
        Dim bl_IncludeAttributes As Boolean = True
        Dim ls_currentFile As String = tp_mode.SE().IB(obj, bl_IncludeAttributes)
        ' Must run before any FillMyNode call, because every ZD takes its paths from the
        ' fields set here.
        SetPaths(cmcFiles.KD() + ls_currentFile + "ar\")
        Dim NavAndSpObjNodes As XmlNodeList = OH.WI(ls_ModuleFilePath)
        Dim tp_nodeKind As GF.FF = tp_mode.UJ()._Position

        Dim nodeTpDisplayScripNodes As XmlNodeList
        ' nodeTp0 supplies the button nodes and the scripts shared by all ZDs. The list from
        ' YJ decides how many ZDs are made.
        Dim nodeTp0 As XmlNode = OH.XJ(NavAndSpObjNodes, tp_nodeKind)
        nodeTpDisplayScripNodes = OH.YJ(NavAndSpObjNodes, tp_nodeKind) '"scripts" For display

        ' Top edge for the ZDs. It stays QG.A when there are no buttons and otherwise moves
        ' below the strip.
        Dim doneChoosingContent As Integer = QG.A

        If Not nodeTp0 Is Nothing Then
            Dim navButtons As XmlNodeList : navButtons = nodeTp0.SelectNodes(OH.VB)
            If navButtons.Count > 0 Then           'if there is buttons add the control that holds them
                myButtons = CreateButtons("", navButtons)
                doneChoosingContent = myButtons.Bottom + num_g_yOffset_Buttonbuttons
            End If
        End If

        Dim numScriptNodes As Integer = 0
        If Not nodeTpDisplayScripNodes Is Nothing Then
            numScriptNodes = nodeTpDisplayScripNodes.Count
        End If
        ' With no per-panel script nodes, a single ZD with id 0 gets nodeTp0's scripts and is
        ' shown at once.
        If numScriptNodes = 0 Then
            Dim theContentChoiceScripts As Integer = 0
            Dim panel As ZD = FillMyNode(doneChoosingContent, theContentChoiceScripts)
            GetScriptNodes(panel, nodeTp0)
            ShowOnePanel(theContentChoiceScripts)
        Else
            ' Otherwise the ZDs stay hidden here. If a strip exists, the button that Y
            ' activates below picks the one that is shown.
            CreatePanelsAndParseTheirNodes(nodeTp0, nodeTpDisplayScripNodes, doneChoosingContent)
        End If

        If Not myButtons Is Nothing Then
            myButtons.U()
        End If

        If Not nodeTp0 Is Nothing Then
            If Not myButtons Is Nothing Then
                ' Y activates the initial button, whose J event reaches ShowPanelFromButton
                ' and so decides the visible ZD. CB runs afterwards to update the separators.
                myButtons.Y(nodeTp0.Attributes)
                myButtons.CB()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    '************************************************************************************************
    ' CreateButtons( )
    '************************************************************************************************
    Private Function CreateButtons(ByVal description As String, ByVal specialObjChoiceNodes As XmlNodeList) As HE
        ' O creates and places the child buttons first. The height of 7 passed to SetBounds is
        ' only a placeholder, which HB replaces with the height of the rows.
        Dim my_Buttons As New HE
        my_Buttons.O(specialObjChoiceNodes)
        Dim rect_Containerpos As New Rectangle(num_g_xOffset_left, num_g_yOffset_top, _
                Me.Width - 2 * num_g_xOffset_left, 7)

        my_Buttons.SetBounds(rect_Containerpos.X, rect_Containerpos.Y, rect_Containerpos.Width, rect_Containerpos.Height)

        my_Buttons.Anchor = LG.TopLeftRight
        my_Buttons.Name = description
        my_Buttons.HB()

        Controls.Add(my_Buttons)
        my_Buttons.Visible = True
        my_Buttons.BringToFront()
        Return my_Buttons
    End Function

    '************************************************************************************************
    ' SetPaths( )
    '************************************************************************************************
    Private Sub SetPaths(ByVal basePath As String)
        ' Every path field receives the same base path.
        str_g_NavButtonText = basePath + ""
        str_g_NavButtonImage = basePath + ""
        NavButtontag = basePath + ""
        str_g_ButtonMouseOver = basePath + ""
        str_g_ButtonDisabled = basePath + ""
    End Sub

    '************************************************************************************************
    ' CreatePanelsAndParseTheirNodes( )
    '************************************************************************************************
    Private Sub CreatePanelsAndParseTheirNodes(ByVal atpNode As XmlNode, ByVal pnlnodes As XmlNodeList, _
                                                              ByVal doneChoosingContent As Integer)

        Dim theContentChoiceScripts As Integer

        ' Each ZD gets the shared scripts of atpNode first and then its own. A node with id 0
        ' is skipped, so no ZD from this path has id 0. If the id attribute is missing,
        ' GetNamedItem returns Nothing and .Value throws; if it is not numeric, CType throws.
        For Each scriptNode As XmlNode In pnlnodes
            Dim attribs As XmlAttributeCollection = scriptNode.Attributes()
            theContentChoiceScripts = CType(attribs.GetNamedItem(OH.OE).Value, Integer)

            If theContentChoiceScripts <> 0 Then
                Dim panel As ZD = Me.FillMyNode(doneChoosingContent, theContentChoiceScripts)
                Me.GetScriptNodes(panel, atpNode)
                GetScriptNodes(panel, scriptNode)
            End If
        Next
    End Sub

    '************************************************************************************************
    ' FillMyNode()
    '************************************************************************************************
    Private Function FillMyNode(ByVal doneChoosingContent As Integer, ByVal numthings As Integer) As ZD
        Dim grid_offset As Integer = QG.A

        Dim nHeight As Integer
        Dim nWidth As Integer
        ' Width leaves QG.A on both sides. Height runs from doneChoosingContent down to QG.A
        ' above the bottom; for example, Height 500 with a content top of 51 gives 449 minus
        ' QG.A.
        nWidth = (Width - (2 * grid_offset))
        nHeight = Height - doneChoosingContent - QG.A

        Dim new_pnl As New ZD
        new_pnl.CB(Me.NavButtontag, str_g_NavButtonText, str_g_NavButtonImage, Me.str_g_ButtonMouseOver)

        new_pnl.SetBounds(grid_offset, doneChoosingContent, nWidth, nHeight)
        new_pnl.Anchor = LG.AllSides

        new_pnl.Name = ""
        ' ShowOnePanel matches this id against the panel id sent by a button, and Y reports it
        ' for the visible ZD.
        new_pnl.Tag = numthings
        new_pnl.Visible = False '  False until they push the button
        Controls.Add(new_pnl)
        new_pnl.BringToFront()
        FillMyNode = new_pnl
    End Function

    Private Sub GetScriptNodes(ByRef pnlScriptsHost As ZD, ByVal XMLnode As XmlNode)
        ' nodeTp0 can be Nothing in W, in which case the ZD receives no shared scripts.
        If XMLnode Is Nothing Then Return

        Dim scripts As XmlNodeList
        scripts = XMLnode.SelectNodes(OH.EB) '"add"
        pnlScriptsHost.DB(scripts)
    End Sub

    ''' <summary>
    ''' J carries the panel id of the activated button.
    ''' </summary>
    Private Sub ShowPanelFromButton(ByVal tag As Integer) Handles myButtons.J
        ShowPanel(tag)
    End Sub

    Private Sub ShowDetailWrapper(ByVal sender As EE, ByVal scripts As OE) Handles myButtons.M
        ' A button's parent is the HE strip, and the strip's parent is this AE, so NE.RB
        ' receives this control along with the scripts.
        NE.RB(scripts, sender.Parent.Parent)
    End Sub
#End Region

#Region " JB( ) "
    '************************************************************************************************
    ' JB( ) : Resizes the buttons and panels.
    '************************************************************************************************
    Public Sub JB()
        ' Lays out the strip's rows again through NB, then stretches each ZD to the current
        ' size.
        Dim ctl As Control
        Dim ctlTmpButtons As HE
        Dim ctlTmpPanel As ZD
        For Each ctl In Controls  'loop thru controls button control and ...
            If TypeOf ctl Is HE Then
                ctlTmpButtons = CType(ctl, HE)
                ctlTmpButtons.NB()
            ElseIf TypeOf ctl Is ZD Then    'if panel control
                ctlTmpPanel = CType(ctl, ZD)
                Dim panelLeft As Integer : panelLeft = ctlTmpPanel.Left                                      ' GET THE POS
                Dim panelTop As Integer : panelTop = ctlTmpPanel.Top
                ' The size derives from the ZD's own position. Left 2 and Top 51 in a 600x500
                ' control give width 596 and height 449 minus QG.A.
                Dim panelWidth As Integer : panelWidth = Me.Width - 2 * panelLeft                      ' GET THE SIZE
                Dim panelheight As Integer : panelheight = Me.Height - panelTop - QG.A
                ' BoundsSpecified.Size applies only width and height, so the location
                ' arguments of 7 are ignored and the ZD keeps its position.
                ctlTmpPanel.SetBounds(7, 7, panelWidth, panelheight, System.Windows.Forms.BoundsSpecified.Size)
                ctlTmpPanel.JC()
            End If
        Next

    End Sub
#End Region

#Region "ClearControls( )"
    Private Sub ClearControls()
        Dim ct1 As Control
        Dim i As Integer

        ' Walks backwards because Remove shifts the indices of later children. Every child is
        ' removed and disposed, whatever its type.
        For i = Me.Controls.Count - 1 To 0 Step -1
            ct1 = Me.Controls(i)

        'A Navigation (HE class) or a Content Host Panel (ZD class)
            If TypeOf ct1 Is HE Then
                Controls.Remove(ct1)
                ct1.Dispose()
                ct1 = Nothing

            ElseIf TypeOf ct1 Is ZD Then
                Controls.Remove(ct1)
                ct1.Dispose()
                ct1 = Nothing

            Else
                Me.Controls.Remove(ct1)
                ct1.Dispose()
                ct1 = Nothing
            End If
        Next
        ' W's null checks rely on this. Assigning Nothing also detaches the Handles clauses
        ' from the disposed strip.
        myButtons = Nothing
    End Sub

#End Region

End Class
