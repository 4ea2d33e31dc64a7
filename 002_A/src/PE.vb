Imports Telsavex.mc.Res.cmcgRes2
Imports System.Web.HttpUtility
Imports Telsavex.mc

Partial Class PE
    '***************************************************************************************************************************
    '* $Purpose:      Constructor; init of tab
    '***************************************************************************************************************************
    Public Sub New()
        ' InitializeComponent must run first, because CreateLocalControls sizes and fills the
        ' controls it creates and would find them still Nothing.
        MyBase.New()

        'Call Designer Method
        Me.InitializeComponent()

        'Add Constructor Code
        Me.CreateLocalControls()
    End Sub

    '***************************************************************************************************************************
    '* $Purpose:      init of tab
    '***************************************************************************************************************************
    Private Sub CreateLocalControls()
        Dim oTempCtrl As System.Windows.Forms.ListView = Nothing
        Dim imgSize As Integer

        'create the local tab controls

        '==========================================================================
        'Check if it is our tab.
        '==========================================================================
        Call Me.GF(oTempCtrl)

        Me.HF("Seltezo Draw Component")

        Dim SideToSideDist, TopSpace, LeftSpace, myWinHeight As Integer
        Dim myReturn As String
        '==============================================================
        '* .image anchored to left and bot, center title
        '==============================================================
        imgSize = Me.QD.Width
        ' The 22-pixel allowance gives an 11-pixel left margin: if QD were 600 wide, the picture
        ' would be 578 wide starting at x = 11, leaving 11 pixels on each side.
        SideToSideDist = 22
        LeftSpace = SideToSideDist \ 2
        TopSpace = 0
        ' The picture takes SD's full height from its top edge.
        myWinHeight = Me.SD.Height

        imgSize = imgSize - SideToSideDist
        Me.myCtrlPicBg.SetBounds(LeftSpace, TopSpace, imgSize, myWinHeight)


        ' The sizing step further down reads this image's Width and Height, so the resource must
        ' load here.
        Me.myCtrlPicBg.Image = mcGetResourceImage("objAMA_transp_auto.gif")

        ' The label is built in order: version line, date line, source text, then usage text.
        Me.myCtrlLblVersion.Text = "Seltezo Draw Component version: " & GetVersionText()

        Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & Environment.NewLine
        Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & GetDateText()

        Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & Environment.NewLine
        ' GetSourceText already begins with a newline when it has a name, so the source name lands
        ' after a blank line.
        Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & GetSourceText()

        myReturn = GetUsageText()
        ' An empty usage string adds nothing, so the label gets no trailing empty line.
        If myReturn.Length > 0 Then
            Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & Environment.NewLine
            Me.myCtrlLblVersion.Text = Me.myCtrlLblVersion.Text & myReturn
        End If

        ' These values replace the designer's black background and layout. The colour matches the
        ' link label's RGB 15, 30, 63, and the position is left 204, top 100, size 360 x 275.
        Me.myCtrlLblVersion.BackColor = Color.FromArgb(CType(15, Byte), CType(30, Byte), CType(63, Byte))
        Me.myCtrlLblVersion.Top = 100
        Me.myCtrlLblVersion.Left = 204
        Me.myCtrlLblVersion.Height = 275
        Me.myCtrlLblVersion.Width = 360

        '==============================================================
        '* .set new size with fixed proportion
        '==============================================================
        imgSize = Me.myCtrlPicBg.Image.Width
        ' The window is sized from the image. For example, an image of 560 x 300 with QD 60 high
        ' and RD 50 high gives 582 x 410. BoundsSpecified.Size makes the 0, 0 location be ignored.
        imgSize = imgSize + SideToSideDist
        myWinHeight = Me.myCtrlPicBg.Image.Height
        myWinHeight = myWinHeight + Me.QD.Height
        myWinHeight = myWinHeight + Me.RD.Height
        Me.SetBounds(0, 0, imgSize, myWinHeight, BoundsSpecified.Size)

        ' The tab stays out of the taskbar, and ND and OD are hidden for this tab only.
        Me.ShowInTaskbar = False
        Me.ND.Visible = False
        Me.OD.Visible = False

    End Sub
    ''' <summary>
    ''' Returns MG.CompatibilityModeVersionText()'s text unchanged.
    ''' </summary>
    Private Function GetVersionText() As String
        Dim ReturnMessage As String = MG.CompatibilityModeVersionText()

        ReturnMessage = ReturnMessage + ""
        Return ReturnMessage
    End Function

    Private Function GetDateText() As String
        Dim sDate As String = ""
        Dim RawFormat As String
        Dim MyEnCulture As Globalization.CultureInfo
        Dim ReturnMessage As String = ""

        'I'd rather retrieve the format in the local user specific way, I discovered that in the Win-Regional-Settings
        'option there is the possibility to change that simply, so this might become rather a Translation-Problem,
        'like with "en-US" vs "de-DE", (actually mDateDDMMJJJJ is of no real meaning)
        RawFormat = "dd MMMM yyyy"
        MyEnCulture = New Globalization.CultureInfo("en-us", False)

        ' The date text comes from UG.NB() alone.
        ReturnMessage = UG.NB()
        Return ReturnMessage
    End Function
    Private Function GetSourceText() As String
        Dim SourceName As String
        Dim ReturnMessage As String = ""

        SourceName = VG.W()
        ' A name that is empty or only whitespace gives an empty result. Otherwise the untrimmed
        ' name is returned after a leading newline.
        If SourceName.Trim.Length > 0 Then
            ReturnMessage = ReturnMessage & Environment.NewLine & SourceName
        End If

        Return ReturnMessage
    End Function

    Private Function GetUsageText() As String
        Dim FileNameJkl As String = ""
        Dim Usage As Boolean
        Dim Mailing As Boolean


        ' Both flags come from UG.O. If Usage is false, the result is empty whatever Mailing is.
        ' If Usage is true, Mailing picks between the two names below.
        Usage = UG.O(UG.RG.M)
        Mailing = UG.O(UG.RG.J)

        If Usage = True Then
            If Mailing = True Then
                FileNameJkl = "AMK_Seltezo_games_GIC"
            Else
                FileNameJkl = "AMK_Seltezo_games_GIC__but_Not_Mailing"
            End If

        End If

        Return FileNameJkl
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles myCtrlLinkSeltezo.LinkClicked
        Dim urlLink3 As String
        ' The link target is cmcFiles.HD() followed by EB, handed to UC. The label's displayed
        ' text plays no part in it.
        urlLink3 = Telsavex.mc.mcGlobals.cmcFiles.EB  'Will be particular for this Module (later it will be different for leaving MLP)
        Telsavex.mc.mcGlobals.cmcFiles.UC(Telsavex.mc.mcGlobals.cmcFiles.HD() & urlLink3)
    End Sub

End Class
