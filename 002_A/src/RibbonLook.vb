Imports Telsavex.mc.Res

''' <summary>
''' Every member is Shared, so the class keeps no per-window state. Each setup call reads the
''' current sizes of the passed window's controls and of the loaded images, so sizes set before a
''' call decide where the pieces land.
''' </summary>
Public Class RibbonLook
    '*****************************************************************************************
    '*****************************************************************************************
    '* Class: RibbonLook
    '* Handles Ribbon Interface's Look / Feel
    '*****************************************************************************************
    '*****************************************************************************************

#Region "IMPLEMENTATION"

    ' ***************************************************************************************
    ' ***************************************************************************************
    ' *  Class Variables
    ' ***************************************************************************************
    ' ***************************************************************************************

    Private Const KMarginX As Integer = 1
    Private Const KMarginY As Integer = 1
    Private Const KGap As Integer = 2
    Private Const KEdge As Integer = 5
    Private Const KSearchIndent As Integer = 10
    ''' <summary>
    ''' Default horizontal gap between the command buttons and before the search bar in
    ''' mcsetuptoolbar; it drops to 10 when CE is 870 pixels wide or less.
    ''' </summary>
    Private Const KButtonGap As Integer = 20
    Private Const KSmallGap As Integer = 10
    ''' <summary>
    ''' Default gap left of YD before the command buttons in mcsetuptoolbar; it drops to 30 for CE
    ''' widths 821 to 920 and to 15 at 820 or less.
    ''' </summary>
    Private Const KCmmdIndent As Integer = 60


    ''' <summary>
    ''' Maps each RibbonImage value to a resource name built with EM.C. mcAssignImage, mcImage,
    ''' mcAddBorder and mcAddCorner then pass that name to cmcgRes2.mcGetResourceImage, so every
    ''' image the enum-based helpers draw goes through this table, and a new enum member needs a
    ''' case here too.
    ''' </summary>
    Private Shared Function mcGetResourceName(ByVal ImageCode As RibbonImage) As String
        Select Case ImageCode
            Case RibbonImage.Image1 : Return EM.C(47842)
            Case RibbonImage.Image2 : Return EM.C(47867)
            Case RibbonImage.Image3 : Return EM.C(47896)
            Case RibbonImage.Image60 : Return EM.C(47915)
            Case RibbonImage.Image61 : Return EM.C(47952)
            Case RibbonImage.Image62 : Return EM.C(47991)
            Case RibbonImage.Image63 : Return EM.C(48032)
            Case RibbonImage.Image64 : Return EM.C(48075)
            Case RibbonImage.Image65 : Return EM.C(48122)
            Case RibbonImage.Image66 : Return EM.C(48171)
            Case RibbonImage.Image67 : Return EM.C(48224)
            Case RibbonImage.Image10 : Return EM.C(48279)
            Case RibbonImage.Image11 : Return EM.C(48316)
            ' Blank has the same value 0 as None, so it also lands on this case.
            Case RibbonImage.None : Return ""
            Case RibbonImage.Image13 : Return EM.C(48355)
            Case RibbonImage.Image14 : Return EM.C(48398)
            Case RibbonImage.Image15 : Return EM.C(48445)
            Case RibbonImage.Image16 : Return EM.C(48494)
            Case RibbonImage.Image17 : Return EM.C(48547)
            Case RibbonImage.Image20 : Return EM.C(48602)
            Case RibbonImage.Image21 : Return EM.C(48641)
            Case RibbonImage.Image22 : Return EM.C(48682)
            Case RibbonImage.Image23 : Return EM.C(48725)
            Case RibbonImage.Image24 : Return EM.C(48770)
            Case RibbonImage.Image25 : Return EM.C(48819)
            Case RibbonImage.Image26 : Return EM.C(48870)
            Case RibbonImage.Image27 : Return EM.C(48925)
            Case RibbonImage.Image30 : Return EM.C(48982)
            Case RibbonImage.Image31 : Return EM.C(49013)
            Case RibbonImage.Image32 : Return EM.C(49046)
            Case RibbonImage.Image40 : Return EM.C(49085)
            Case RibbonImage.Image41 : Return EM.C(49120)
            Case RibbonImage.Image42 : Return EM.C(49173)
            Case RibbonImage.Image45 : Return EM.C(49230)
            Case RibbonImage.Image50 : Return EM.C(49273)
            Case RibbonImage.Image51 : Return EM.C(49330)
            Case RibbonImage.Image52 : Return EM.C(49391)
            Case RibbonImage.Image53 : Return EM.C(49454)
            Case RibbonImage.Image54 : Return EM.C(49521)
            Case RibbonImage.Image55 : Return EM.C(49582)
            Case RibbonImage.Image70 : Return EM.C(49647)
            Case RibbonImage.Image80 : Return EM.C(49690)

            ' Values outside the table, including integers cast to the enum, get an empty name
            ' rather than an exception.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Loads the image for NidImage and sets it as the control's background. Callers in this class
    ''' read BackgroundImage.Height right after this call, so the lookup has to return an image for
    ''' those codes.
    ''' </summary>
    Public Shared Sub mcAssignImage(ByRef ostl As Control, ByVal NidImage As RibbonImage)

        ' use this method to assign all images passed to the control

        ostl.BackgroundImage = cmcgRes2.mcGetResourceImage(RibbonLook.mcGetResourceName(NidImage))

    End Sub

    ''' <summary>
    ''' Same lookup as mcAssignImage, but hands the image back to the caller instead of assigning
    ''' it.
    ''' </summary>
    Public Shared Function mcImage(ByVal NidImage As RibbonImage) As Image

        Return cmcgRes2.mcGetResourceImage(RibbonLook.mcGetResourceName(NidImage))

    End Function



    ''' <summary>
    ''' Lays out the MF window. QD is stretched across the top and RD across the bottom, each as
    ''' tall as its background image. SD, QD and RD then get border and corner pictures, MD and ND
    ''' are placed right to left near QD's right end, and OD goes to RD's bottom-right corner.
    ''' </summary>
    Public Shared Sub mcSetup(ByRef ostl As MF)

        Dim iFullHt, iSrchHt, nWdth As Integer
        Dim tPosX As Integer = 1
        Dim tPosY As Integer = 1
        ' With X fixed at 1, subtracting 2 leaves a one-pixel margin on both sides of each strip.
        nWdth = ostl.ClientSize.Width - 2
        ostl.QD.BackgroundImage = cmcgRes2.mcGetResourceImage(EM.C(49715))
        iFullHt = ostl.QD.BackgroundImage.Height
        ostl.QD.SetBounds(tPosX, tPosY, nWdth, iFullHt)   ' top level
        ostl.QD.Anchor = LG.TopLeftRight
        ostl.QD.Dock = DockStyle.None
        ostl.RD.BackgroundImage = cmcgRes2.mcGetResourceImage(EM.C(49748))
        iSrchHt = ostl.RD.BackgroundImage.Height
        ' RD sits one pixel above the client bottom; with client height 500 and an image 30 tall,
        ' Y is 469 and the strip ends at 499.
        tPosY = ostl.ClientSize.Height - 1 - iSrchHt
        ostl.RD.Anchor = LG.BottomLeftRight
        ostl.RD.Dock = DockStyle.None
        ostl.RD.SetBounds(tPosX, tPosY, nWdth, iSrchHt)

        ' The strips are sized before their pictures are added, because the border and corner
        ' helpers compute positions from the control's width and height at the moment they run.
        Dim oCtl As Control = ostl.SD
        ' SD is the only control given corner offsets of 1, which pulls each of its corner
        ' pictures one pixel in from both edges it touches.
        _MToolbar_Items_4Content(oCtl, "", EM.C(49787), "", EM.C(49824), "", "", "", "", 1, 1, 1, 1)
        oCtl = ostl.QD
        _MToolbar_Items_4Content(oCtl, "", "", "", "", EM.C(49859), EM.C(49902), "", "", 0, 0, 0, 0)
        oCtl = ostl.RD
        _MToolbar_Items_4Content(oCtl, "", "", "", "", "", "", EM.C(49947), "", 0, 0, 0, 0)

        ostl.MD.V(EM.C(49996), EM.C(50043), EM.C(50086), EM.C(50129))
        ostl.ND.V(EM.C(50180), EM.C(50225), EM.C(50266), EM.C(50307))

        ' Starting five pixels in from QD's width, each button is placed so that its right edge
        ' sits a fixed gap left of the previous one. MD ends at QD.Width - 5 and ND ends two
        ' pixels left of MD; a Y of -2 puts both two pixels above the top of their parent's client
        ' area.
        tPosX = ostl.QD.Width - 5
        tPosY = -2
        tPosX = tPosX - ostl.MD.Width
        ostl.MD.SetBounds(tPosX, tPosY, 0, 0, BoundsSpecified.Location)

        tPosX = tPosX - 2 - ostl.ND.Width
        ostl.ND.SetBounds(tPosX, tPosY, 0, 0, BoundsSpecified.Location)

        ostl.PD.BackgroundImage = cmcgRes2.mcGetResourceImage(EM.C(49715))
        ' PD reuses QD's background resource but is eight pixels shorter than that image.
        ostl.PD.Height = iFullHt - 8

        ostl.OD.V(EM.C(50356), EM.C(50356), EM.C(50356), EM.C(50356))
        ' Aligns OD to the right and the bottom of RD's size, so OD's bottom-right corner meets
        ' RD's width and height.
        tPosX = ostl.RD.Width - ostl.OD.Width
        tPosY = ostl.RD.Height - ostl.OD.Height
        ostl.OD.SetBounds(tPosX, tPosY, 0, 0, BoundsSpecified.Location)

        ostl.ND.Enabled = False

    End Sub

    ''' <summary>
    ''' Adds the four corner pictures first and the four border pictures second, both keyed by
    ''' string resource names. Slots 4 to 7 are corners and slots 0 to 3 are borders, and each slot
    ''' whose image lookup returns Nothing is skipped. In Windows Forms, controls added later go
    ''' behind earlier ones, so the corners end up over the borders.
    ''' </summary>
    Private Shared Sub _MToolbar_Items_4Content(ByRef ostl As Control, _
        ByVal R0 As String, ByVal R1 As String, ByVal R2 As String, ByVal R3 As String, _
        ByVal Crnr4 As String, ByVal Crnr5 As String, ByVal Crnr6 As String, ByVal Crnr7 As String, _
        ByVal nOffLeft As Integer, ByVal nOffTop As Integer, ByVal nOffRight As Integer, ByVal nOffBottom As Integer)

        Dim Ctr As Integer
        For Ctr = 4 To 7
            _MToolbar_AddCorners(ostl, Ctr, Crnr4, Crnr5, Crnr6, Crnr7, nOffLeft, nOffTop, nOffRight, nOffBottom)
        Next

        For Ctr = 0 To 3
            _MToolbar_AddBorders(ostl, Ctr, R0, R1, R2, R3)
        Next


    End Sub

    ''' <summary>
    ''' Creates one stretched border picture on the chosen side of ostl. Top and bottom borders span
    ''' the full width at the image's height; left and right borders span the full height at the
    ''' image's width.
    ''' </summary>
    Private Shared Sub _MToolbar_AddBorders(ByRef ostl As Control, ByVal BorderNum As Integer, _
         ByVal Rng1 As String, ByVal Rng2 As String, ByVal Rng3 As String, ByVal Rng4 As String)

        Dim vDockStl As AnchorStyles
        Dim oImage As Image
        Dim iHgt As Integer
        Dim imgCorner As PictureBox

        Dim sFiller As String = ""
        Select Case BorderNum
            Case 0
                sFiller = Rng1
                vDockStl = LG.TopLeftRight
            Case 1
                sFiller = Rng2
                vDockStl = LG.RightTopBottom
            Case 2
                sFiller = Rng3
                vDockStl = LG.BottomLeftRight
            Case 3
                sFiller = Rng4
                vDockStl = LG.LeftTopBottom
        End Select

        oImage = cmcgRes2.mcGetResourceImage(sFiller)
        ' A Nothing image ends the call before any control is created, so that slot simply stays
        ' empty.
        If oImage Is Nothing Then Exit Sub

        imgCorner = New PictureBox()
        imgCorner.BackgroundImage = oImage
        Dim nTmpSide As Integer = oImage.Width
        iHgt = oImage.Height

        Dim tpx As Integer
        Dim tpy As Integer
        Select Case BorderNum
            Case 0 'TOP
                nTmpSide = ostl.Width
                tpx = 0
                tpy = 0

            Case 1 'RIGHT SIDE
                ' For a right border 4 pixels wide on a 600 by 100 control, the bounds become
                ' (596, 0, 4, 100).
                iHgt = ostl.Height
                tpx = ostl.Width - nTmpSide
                tpy = 0


            Case 2 'BOTTOM
                nTmpSide = ostl.Width
                tpx = 0
                tpy = ostl.Height - iHgt

            Case 3 'LEFT SIDE
                iHgt = ostl.Height
                tpx = 0
                tpy = 0
        End Select
        imgCorner.SetBounds(tpx, tpy, nTmpSide, iHgt)

        ' The shared EM.C(50407) prefix plus the slot number is what mcBringCornersToFront matches
        ' exactly and mcRemoveCorners matches by prefix, so both borders and corners carry it.
        imgCorner.Name = EM.C(50407) & BorderNum.ToString
        'sets anchor and docking properties
        imgCorner.Anchor = vDockStl
        ostl.Controls.Add(imgCorner)

    End Sub

    'add corner
    Private Shared Sub _MToolbar_AddCorners(ByRef ostl As Control, ByVal CornerNum As Integer, _
         ByVal Crnr1 As String, ByVal Crnr2 As String, ByVal Crnr3 As String, ByVal Crnr4 As String, _
         ByVal nOffLeft As Integer, ByVal nOffTop As Integer, ByVal nOffRight As Integer, ByVal nOffBottom As Integer)

        ' Works like the border routine but for corners. The picture keeps the image's own size
        ' and is pushed in from the nearest edges by the offsets; slots 4 to 7 are top-left,
        ' top-right, bottom-left and bottom-right.
        Dim vDockStl As AnchorStyles
        Dim oImage As Image
        Dim iHgt As Integer
        Dim imgCorner As PictureBox

        Dim sFiller As String = ""
        Select Case CornerNum
            Case 4
                sFiller = Crnr1
                vDockStl = LG.TopLeft
            Case 5
                sFiller = Crnr2
                vDockStl = LG.TopRight
            Case 6
                sFiller = Crnr3
                vDockStl = LG.BottomLeft
            Case 7
                sFiller = Crnr4
                vDockStl = LG.BottomRight
        End Select

        oImage = cmcgRes2.mcGetResourceImage(sFiller)
        If oImage Is Nothing Then Exit Sub

        imgCorner = New PictureBox()
        imgCorner.Image = oImage
        Dim nSide As Integer = oImage.Width
        iHgt = oImage.Height

        Dim tpx As Integer
        Dim tpy As Integer
        ' With a 600 by 100 control, an 8 by 8 image and right and bottom offsets of 1, the
        ' bottom-right corner lands at (591, 91).
        Select Case CornerNum
            Case 4 'TOP LEFT
                tpx = 0 + nOffLeft
                tpy = 0 + nOffTop
            Case 5 'TOP RIGHT
                tpx = ostl.Width - nSide - nOffRight
                tpy = 0 + nOffTop
            Case 6 'BOTTOM LEFT
                tpx = 0 + nOffLeft
                tpy = ostl.Height - iHgt - nOffBottom
            Case 7 'BOTTOM RIGHT
                tpx = ostl.Width - nSide - nOffRight
                tpy = ostl.Height - iHgt - nOffBottom
        End Select
        imgCorner.SetBounds(tpx, tpy, nSide, iHgt)

        imgCorner.Name = EM.C(50407) & CornerNum.ToString

        'sets anchor and docking properties
        imgCorner.Anchor = vDockStl
        ' The control's Region is set to what MG.RegionFromBitmap returns for the bitmap and Color.Black. Windows
        ' Forms only paints and hit-tests a control inside its Region, and the image is cast to
        ' Bitmap for this call.
        imgCorner.Region = MG.RegionFromBitmap(CType(oImage, Bitmap), Color.Black)

        ostl.Controls.Add(imgCorner)

    End Sub

    ''' <summary>
    ''' Lays out the FG window in three bands. BE runs across the top and CE across the bottom, each
    ''' as tall as its background image, and GE fills exactly the space between them; GE then gets
    ''' enum-based border and corner pictures.
    ''' </summary>
    Public Shared Sub mcSetup(ByRef ostl As FG)

        Dim iClntHt, nFtHgt, nMidHgt, nWdth As Integer
        Dim tPosX As Integer = 1
        Dim tPosY As Integer = 1
        nWdth = ostl.ClientSize.Width - 2
        '***************************************************************************************'
        ' create main FT
        Dim oCtl As Control = ostl.myAreaTitle
        mcAssignImage(oCtl, RibbonImage.Image1)
        nFtHgt = ostl.myAreaTitle.BackgroundImage.Height
        ostl.myAreaTitle.SetBounds(tPosX, tPosY, nWdth, nFtHgt)   ' top level
        ostl.myAreaTitle.Anchor = LG.TopLeftRight
        ostl.myAreaTitle.Dock = DockStyle.None
        oCtl = ostl.myAreaToolBar
        mcAssignImage(oCtl, RibbonImage.Image3)
        iClntHt = ostl.myAreaToolBar.BackgroundImage.Height
        ' For example, a client of 600 by 400 with a BE image 50 tall and a CE image 80 tall puts
        ' BE from Y 1 to 51, CE at Y 319 (400 - 1 - 80), and GE at Y 51 with height 268.
        tPosY = ostl.ClientSize.Height - 1 - iClntHt
        ostl.myAreaToolBar.Anchor = LG.BottomLeftRight
        ostl.myAreaToolBar.Dock = DockStyle.None
        ostl.myAreaToolBar.SetBounds(tPosX, tPosY, nWdth, iClntHt)  ' main level
        ' mid FT
        tPosY = ostl.myAreaTitle.Bottom
        ' This has to run after both BE and CE have their final bounds, since the middle height is
        ' derived from BE.Bottom and CE.Top.
        nMidHgt = ostl.myAreaToolBar.Top - ostl.myAreaTitle.Bottom
        ostl.myAreaMain.SetBounds(tPosX, tPosY, nWdth, nMidHgt)

        Dim oPanel As Panel = ostl.myAreaMain
        ' GE is sized before this call because the helpers place the pictures from the panel's
        ' current size. All offsets are zero, so the corners sit flush with the edges.
        mcAddImages(oPanel, RibbonImage.Image60, RibbonImage.Image62, RibbonImage.Image63, RibbonImage.Image11, _
            RibbonImage.Image14, RibbonImage.Image65, RibbonImage.Image16, RibbonImage.Image67, 0, 0, 0, 0)
        oCtl = ostl.myAreaMain
        ' Raises the named pieces in slot order after they are added, so the corners (slots 4 to
        ' 7) end up above the borders and above any other child controls GE already had.
        mcBringCornersToFront(oCtl)
        ostl.myAreaSplitter.BringToFront()
        ostl.myAreaMainL.BackColor = KG.PanelBlueGray
        ' Only the width is applied; the X, Y and height arguments are ignored because of
        ' BoundsSpecified.Width.
        ostl.myAreaMainL.SetBounds(0, 0, 250, 0, BoundsSpecified.Width)

    End Sub

    ' **************************************************************************************************
    ' toolbar config

    Public Shared Sub mcSetupButtons(ByRef ostl As FG)

        ' The calls on OD, HE, PD, VD, WD and JE come before positioning, because each position
        ' below is computed from the control's Width as it stands at that point.
        ostl.myBtnFrmClose.V(EM.C(49996), EM.C(50043), EM.C(50086), EM.C(50129))
        ostl.myBtnFrmMaximize.V(NB.MB.A, EM.C(50420), EM.C(50473), EM.C(50522), EM.C(50571), EM.C(50628), EM.C(50687), EM.C(50742), EM.C(50797))
        ostl.myBtnFrmMinimize.V(EM.C(50860), EM.C(50913), EM.C(50962), EM.C(51011))
        ostl.myBtnTitleHelp.V(EM.C(50180), EM.C(50225), EM.C(50266), EM.C(50307))
        ostl.myBtnTitleTools.V(EM.C(51068), EM.C(51113), EM.C(51154), EM.C(51195))
        ostl.myBtnTitleFullScreen.Visible = False
        ostl.myBtnTitleEdit.Visible = False
        ostl.myBtnTitleRefresh.V(EM.C(51244), EM.C(51244), EM.C(51293), EM.C(51338))

        Dim itmpHgt, itmpWid As Integer

        ' Buttons run right to left from five pixels inside BE's right edge along Y 0. Within a
        ' group the gap is 2 pixels and between groups it is 10, giving the groups OD-HE-PD, VD-WD
        ' and JE, then KE.
        itmpWid = ostl.myAreaTitle.Width - 5

        itmpHgt = 0
        itmpWid = itmpWid - ostl.myBtnFrmClose.Width
        ostl.myBtnFrmClose.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        itmpWid = itmpWid - 2 - ostl.myBtnFrmMaximize.Width
        ostl.myBtnFrmMaximize.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        itmpWid = itmpWid - 2 - ostl.myBtnFrmMinimize.Width
        ostl.myBtnFrmMinimize.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        ' For example, a BE width of 800 with OD, HE and PD each 30 wide places OD at 765, HE at
        ' 733 and PD at 701; VD then ends ten pixels left of PD, at 691.
        itmpWid = itmpWid - 10 - ostl.myBtnTitleHelp.Width
        ostl.myBtnTitleHelp.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        itmpWid = itmpWid - 2 - ostl.myBtnTitleTools.Width
        ostl.myBtnTitleTools.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        itmpWid = itmpWid - 10 - ostl.myBtnTitleRefresh.Width
        ostl.myBtnTitleRefresh.SetBounds(itmpWid, itmpHgt, 0, 0, BoundsSpecified.Location)

        itmpWid = itmpWid - 2 - ostl.myBtnTitleEdit.Width
        ' Only KE's X is changed; its Y and size stay as they were.
        ostl.myCtrlEditIsDirty.SetBounds(itmpWid, 0, 0, 0, BoundsSpecified.X)

        ' The hidden controls keep the positions computed above, so making them visible later
        ' shows them in place without another layout pass.
        ostl.myBtnTitleTools.Visible = False
        ostl.myBtnTitleRefresh.Visible = False
        ostl.myBtnTitleEdit.Visible = False
        ostl.myCtrlEditIsDirty.Visible = False

        ostl.myTitleTextLbl.Font = New Font(EM.C(6000), 12.0!, FontStyle.Regular, GraphicsUnit.World, CType(0, Byte))
        ostl.myTitleTextLbl.ForeColor = KG.TitleNavy
        Dim oCtl As Control = ostl.myTitleTextLbl
        ' NE gets the same Image1 background that mcSetup gives BE.
        mcAssignImage(oCtl, RibbonImage.Image1)

    End Sub


    ''' <summary>
    ''' Chooses the SD background from GF.GetIsDateStampPt(): NB.MB.C, unless that call returns True, in which
    ''' case it is NB.MB.A, the value passed for LE here and for HE in mcSetupButtons. It then
    ''' configures the search-area controls, lays them out with mcsetuptoolbar, and sets SD's
    ''' visibility from UG.S().
    ''' </summary>
    Public Shared Sub mcSetupSearch(ByRef ostl As FG)

        Dim imgTBBk As NB.MB

        Dim bToolBarChange As Boolean
        bToolBarChange = GF.GetIsDateStampPt()

        imgTBBk = NB.MB.C   ' default background
        If bToolBarChange Then
            imgTBBk = NB.MB.A
        End If

        ostl.myBtnFrmResize.V(EM.C(51391), EM.C(51391), EM.C(51391), EM.C(51440))
        ostl.myBtnToolbarPrev.V(EM.C(51493), EM.C(51530), EM.C(51563), EM.C(51596))
        ostl.myBtnToolbarNext.V(EM.C(51637), EM.C(51674), EM.C(51707), EM.C(51740))
        ostl.myBtnToolbarBookmark.V(EM.C(51781), EM.C(51828), EM.C(51871), EM.C(51914))
        ostl.myBtnToolbarContents.V(EM.C(51965), EM.C(52010), EM.C(52051), EM.C(52092))
        ostl.myBtnToolbarHistory.V(EM.C(52141), EM.C(52184), EM.C(52223), EM.C(52262))
        ostl.myBtnToolbarVoice.V(imgTBBk, EM.C(52309), EM.C(52354), EM.C(52395), EM.C(52436), EM.C(52485), EM.C(52532), EM.C(52575), EM.C(52618))
        ostl.myBtnToolbarFullScreen.V(NB.MB.A, EM.C(52669), EM.C(52724), EM.C(52775), EM.C(52826), EM.C(52885), EM.C(52942), EM.C(52995), EM.C(53048))
        ostl.myCtrlFlagDetect3D.O(EM.C(53109), EM.C(53144), EM.C(53181))
        ostl.myCtrlFlagInteractive.O(EM.C(53224), EM.C(53263), "")

        ' Passing True places QD, ZD and YD first; mcsetuptoolbar then lays everything else out
        ' from YD's position.
        mcsetuptoolbar(ostl, True)
        ostl.myBtnToolbarVoice.Visible = UG.S()

    End Sub


    ''' <summary>
    ''' Lays out the command row right to left from YD: UD, TD, RD, LE and then SD, each placed left
    ''' of the previous one by a gap that narrows with CE's width. It then centres PE and OE in the
    ''' space between AE and SD. With bMoveButtonsRight False, YD, QD, ZD and AE keep their current
    ''' positions, so the row follows wherever YD already is.
    ''' </summary>
    Public Shared Sub mcsetuptoolbar(ByRef ostl As FG, ByVal bMoveButtonsRight As Boolean)
        Dim iBtnGap, iCmdGap, iSpace, iNeeded, iLeft, iRight, iPosX, iPosY As Integer

        If bMoveButtonsRight Then
            ' buttons on right
            ostl.myBtnToolbarSearch.SetBounds(10, 18, 0, 0, BoundsSpecified.Location)
            ' QD is pinned to CE's bottom-right corner by subtracting its size from CE's size. ZD
            ' then sits ten pixels left of QD, and YD sits KButtonGap left of ZD, both at Y 0.
            iPosX = ostl.myAreaToolBar.Width - ostl.myBtnFrmResize.Width
            iPosY = ostl.myAreaToolBar.Height - ostl.myBtnFrmResize.Height
            ostl.myBtnFrmResize.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

            iPosY = 0
            iPosX = iPosX - 10 - ostl.myBtnToolbarNext.Width
            ostl.myBtnToolbarNext.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

            iPosX = iPosX - KButtonGap - ostl.myBtnToolbarPrev.Width
            ostl.myBtnToolbarPrev.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)
        End If

        iPosX = ostl.myBtnToolbarPrev.Left
        iPosY = 0
        iCmdGap = KCmmdIndent
        iBtnGap = KButtonGap
        ' The width thresholds pick the gaps. A CE 900 wide gives a command gap of 30 and a button
        ' gap of 20; 850 gives 30 and 10; 800 gives 15 and 10; above 920 the defaults of 60 and 20
        ' hold.
        If ostl.myAreaToolBar.Width <= 820 Then
            iCmdGap = 15
        ElseIf ostl.myAreaToolBar.Width <= 920 Then
            iCmdGap = 30
        End If
        If ostl.myAreaToolBar.Width <= 870 Then
            iBtnGap = 10
        End If

        ' *** 
        ' Cmd buttons
        iPosX = iPosX - iCmdGap - ostl.myBtnToolbarContents.Width
        ' Same right-to-left rule as elsewhere: the new X is the previous left edge minus the gap
        ' minus this control's width.
        ostl.myBtnToolbarContents.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

        iPosX = iPosX - iBtnGap - ostl.myBtnToolbarHistory.Width
        ostl.myBtnToolbarHistory.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

        iPosX = iPosX - iBtnGap - ostl.myBtnToolbarBookmark.Width
        ostl.myBtnToolbarBookmark.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

        iPosX = iPosX - iBtnGap - ostl.myBtnToolbarFullScreen.Width
        ostl.myBtnToolbarFullScreen.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

        ' *** 
        ' search bar
        iPosX = iPosX - iBtnGap - ostl.myBtnToolbarVoice.Width
        ostl.myBtnToolbarVoice.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)

        ' PE and OE are placed side by side, PE first, centred between AE's right edge and SD's
        ' left edge. If they do not fit, they are not moved at all.
        iLeft = ostl.myBtnToolbarSearch.Right
        iRight = ostl.myBtnToolbarVoice.Left
        iSpace = iRight - iLeft
        iNeeded = ostl.myCtrlFlagDetect3D.Width + ostl.myCtrlFlagInteractive.Width
        If iNeeded <= iSpace Then
            ' For example, AE ending at 200, SD starting at 600 and a combined width of 300 put PE
            ' at 250. The integer division rounds an odd leftover down, so a combined width of 301
            ' starts PE at 249 (200 + 99 \ 2).
            iPosX = iLeft + (iSpace - iNeeded) \ 2
            ostl.myCtrlFlagInteractive.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)
            iPosX = iPosX + ostl.myCtrlFlagInteractive.Width
            ostl.myCtrlFlagDetect3D.SetBounds(iPosX, iPosY, 0, 0, BoundsSpecified.Location)
        End If

    End Sub

    ''' <summary>
    ''' Enum-based counterpart of the string routine that mcSetup uses for MF. Corners in slots 4 to
    ''' 7 are added before borders in slots 0 to 3, and every picture is placed from the panel's
    ''' current size.
    ''' </summary>
    Public Shared Sub mcAddImages(ByRef oPanel As Panel, _
        ByVal R0 As RibbonImage, ByVal R1 As RibbonImage, ByVal R2 As RibbonImage, ByVal R3 As RibbonImage, _
        ByVal Crnr4 As RibbonImage, ByVal Crnr5 As RibbonImage, ByVal Crnr6 As RibbonImage, ByVal Crnr7 As RibbonImage, _
        ByVal nOffLeft As Integer, ByVal nOffTop As Integer, ByVal nOffRight As Integer, ByVal nOffBottom As Integer)

        Dim Ctr As Integer
        For Ctr = 4 To 7
            mcAddCorner(oPanel, Ctr, Crnr4, Crnr5, Crnr6, Crnr7, nOffLeft, nOffTop, nOffRight, nOffBottom)
        Next

        For Ctr = 0 To 3
            mcAddBorder(oPanel, Ctr, R0, R1, R2, R3)
        Next

    End Sub

    ''' <summary>
    ''' Unlike the string version, this one skips a slot when the code is None or Blank, checking
    ''' before any image is loaded.
    ''' </summary>
    Public Shared Sub mcAddBorder(ByRef oPanel As Panel, ByVal BorderNum As Integer, _
         ByVal Rng1 As RibbonImage, ByVal Rng2 As RibbonImage, ByVal Rng3 As RibbonImage, ByVal Rng4 As RibbonImage)

        Dim vDockStl As AnchorStyles
        Dim oImage As Image
        Dim iHgt As Integer
        Dim imgCorner As PictureBox

        Dim nidImageCode As RibbonImage = RibbonImage.None
        Select Case BorderNum
            Case 0
                nidImageCode = Rng1
                vDockStl = LG.TopLeftRight
            Case 1
                nidImageCode = Rng2
                vDockStl = LG.RightTopBottom
            Case 2
                nidImageCode = Rng3
                vDockStl = LG.BottomLeftRight
            Case 3
                nidImageCode = Rng4
                vDockStl = LG.LeftTopBottom
        End Select

        If nidImageCode = RibbonImage.None Then Exit Sub

        imgCorner = New PictureBox()
        oImage = cmcgRes2.mcGetResourceImage(mcGetResourceName(nidImageCode))
        imgCorner.BackgroundImage = oImage
        Dim nTmpSide As Integer = oImage.Width
        iHgt = oImage.Height

        Dim tpx As Integer
        Dim tpy As Integer
        Select Case BorderNum
            Case 0 'TOP
                ' Top and bottom borders take the panel width and keep the image height; side
                ' borders take the panel height and keep the image width.
                nTmpSide = oPanel.Width
                tpx = 0
                tpy = 0

            Case 1 'RIGHT SIDE
                iHgt = oPanel.Height
                tpx = oPanel.Width - nTmpSide
                tpy = 0

            Case 2 'BOTTOM
                nTmpSide = oPanel.Width
                tpx = 0
                tpy = oPanel.Height - iHgt

            Case 3 'LEFT SIDE
                iHgt = oPanel.Height
                tpx = 0
                tpy = 0
        End Select
        imgCorner.SetBounds(tpx, tpy, nTmpSide, iHgt)

        imgCorner.Name = EM.C(50407) & BorderNum.ToString
        'sets anchor and docking properties
        imgCorner.Anchor = vDockStl
        oPanel.Controls.Add(imgCorner)

    End Sub

    ''' <summary>
    ''' Places one corner picture at its image size, pushed in from the nearest edges by the
    ''' offsets. A None code is still looked up, and the call ends only if the lookup returns
    ''' Nothing.
    ''' </summary>
    Public Shared Sub mcAddCorner(ByRef oPanel As Panel, ByVal CornerNum As Integer, _
         ByVal Crnr1 As RibbonImage, ByVal Crnr2 As RibbonImage, ByVal Crnr3 As RibbonImage, ByVal Crnr4 As RibbonImage, _
         ByVal nOffLeft As Integer, ByVal nOffTop As Integer, ByVal nOffRight As Integer, ByVal nOffBottom As Integer)

        Dim vDockStl As AnchorStyles
        Dim oImage As Image
        Dim iHgt As Integer
        Dim imgCorner As PictureBox

        Dim nidImageCode As RibbonImage = RibbonImage.None
        Select Case CornerNum
            Case 4
                nidImageCode = Crnr1
                vDockStl = LG.TopLeft
            Case 5
                nidImageCode = Crnr2
                vDockStl = LG.TopRight
            Case 6
                nidImageCode = Crnr3
                vDockStl = LG.BottomLeft
            Case 7
                nidImageCode = Crnr4
                vDockStl = LG.BottomRight
        End Select

        oImage = cmcgRes2.mcGetResourceImage(RibbonLook.mcGetResourceName(nidImageCode))
        If oImage Is Nothing Then Exit Sub

        imgCorner = New PictureBox()
        imgCorner.Image = oImage
        Dim nSide As Integer = oImage.Width
        iHgt = oImage.Height

        Dim tpx As Integer
        Dim tpy As Integer
        Select Case CornerNum
            Case 4 'TOP LEFT
                tpx = 0 + nOffLeft
                tpy = 0 + nOffTop
            Case 5 'TOP RIGHT
                tpx = oPanel.Width - nSide - nOffRight
                tpy = 0 + nOffTop
            Case 6 'BOTTOM LEFT
                tpx = 0 + nOffLeft
                tpy = oPanel.Height - iHgt - nOffBottom
            Case 7 'BOTTOM RIGHT
                tpx = oPanel.Width - nSide - nOffRight
                tpy = oPanel.Height - iHgt - nOffBottom
        End Select
        imgCorner.SetBounds(tpx, tpy, nSide, iHgt)

        imgCorner.Name = EM.C(50407) & CornerNum.ToString

        'sets anchor and docking properties
        imgCorner.Anchor = vDockStl
        ' Same region clipping as in the string-based corner routine.
        imgCorner.Region = MG.RegionFromBitmap(CType(oImage, Bitmap), Color.Black)

        oPanel.Controls.Add(imgCorner)

    End Sub

    ''' <summary>
    ''' Brings every picture named with the EM.C(50407) prefix and a slot number to the front, slot
    ''' 0 first and slot 7 last. Later slots therefore end up in front of earlier ones, and all of
    ''' them in front of the container's other children.
    ''' </summary>
    Public Shared Sub mcBringCornersToFront(ByRef ostl As Control)

        Dim Ctr As Integer
        For Ctr = 0 To 7
            Dim oCtl As Control
            Dim i As Integer
            For i = ostl.Controls.Count - 1 To 0 Step -1
                oCtl = ostl.Controls(i)
                ' Only PictureBox children are considered, so a control of another type with a
                ' matching name is never raised.
                If TypeOf oCtl Is PictureBox Then
                    If oCtl.Name = EM.C(50407) & Ctr.ToString Then
                        oCtl.BringToFront()
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Removes and disposes every PictureBox whose name starts with the shared prefix, which takes
    ''' out borders as well as corners. This lets the add routines run again without stacking a
    ''' second set of pieces.
    ''' </summary>
    Public Shared Sub mcRemoveCorners(ByRef ostl As Control)

        Dim oCtl As Control
        Dim i As Integer
        ' The loop runs from the last index down because each Remove shifts the later children
        ' down by one; counting upward would skip the child after each removed one.
        For i = ostl.Controls.Count - 1 To 0 Step -1
            oCtl = ostl.Controls(i)
            If TypeOf oCtl Is PictureBox Then
                If oCtl.Name.StartsWith(EM.C(50407)) Then
                    ostl.Controls.Remove(oCtl)
                    ' Removing a control from the collection does not dispose it, so it is
                    ' disposed here to release its window handle.
                    oCtl.Dispose()
                    oCtl = Nothing
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Codes passed to mcAssignImage, mcImage, mcAddImages, mcAddBorder and mcAddCorner. The
    ''' numbers are not contiguous, and only the members handled in mcGetResourceName resolve to a
    ''' resource name.
    ''' </summary>
    Public Enum RibbonImage As Integer
        None = 0
        Image1 = 1
        Image2 = 2
        Image3 = 3
        Image10 = 10
        Image11 = 11
        ''' <summary>
        ''' Blank shares the value 0 with None, so every check and case written for None treats it
        ''' the same way.
        ''' </summary>
        Blank = 0
        Image13 = 13
        Image14 = 14
        Image15 = 15
        Image16 = 16
        Image17 = 17
        Image20 = 20
        Image21 = 21
        Image22 = 22
        Image23 = 23
        Image24 = 24
        Image25 = 25
        Image26 = 26
        Image27 = 27
        Image30 = 30
        Image31 = 31
        Image32 = 32
        Image40 = 40
        Image41 = 41
        Image42 = 42
        Image45 = 45
        Image50 = 50
        Image51 = 51
        Image52 = 52
        Image53 = 53
        Image54 = 54
        Image55 = 55
        Image60 = 60
        Image61 = 61
        Image62 = 62
        Image63 = 63
        Image64 = 64
        Image65 = 65
        Image66 = 66
        Image67 = 67
        Image70 = 70
        Image80 = 80
    End Enum

#End Region

End Class
