Partial Class FG
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.KK()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myBtnFrmClose As LB
    Friend WithEvents myBtnFrmMinimize As LB
    Friend WithEvents myBtnFrmResize As LB
    Friend WithEvents myBtnToolbarBookmark As LB
    Friend WithEvents myBtnToolbarVoice As NB
    Friend WithEvents myBtnToolbarHistory As LB
    Friend WithEvents myBtnToolbarContents As LB
    Friend WithEvents myBtnTitleHelp As LB
    Friend WithEvents myBtnTitleTools As LB
    Friend WithEvents myBtnTitleFullScreen As LB
    Friend WithEvents myBtnToolbarPrev As LB
    Friend WithEvents myBtnToolbarNext As LB
    Friend WithEvents myBtnToolbarSearch As WB
    Friend WithEvents myAreaTitle As System.Windows.Forms.Panel
    Friend WithEvents myAreaToolBar As System.Windows.Forms.Panel
    Friend WithEvents myAreaMainL As System.Windows.Forms.Panel
    Friend WithEvents myAreaMainR As SD
    Friend WithEvents myAreaSplitter As UB
    Friend WithEvents myAreaMain As System.Windows.Forms.Panel
    Friend WithEvents myBtnFrmMaximize As NB
    Friend WithEvents myBtnTitleEdit As LB
    Friend WithEvents myBtnTitleRefresh As LB
    Friend WithEvents myCtrlEditIsDirty As System.Windows.Forms.Label
    Friend WithEvents myBtnToolbarFullScreen As NB
    Friend WithEvents myTitleTextPic As System.Windows.Forms.PictureBox
    Friend WithEvents myTitleTextLbl As System.Windows.Forms.Label
    Friend WithEvents myCtrlFlagDetect3D As PB
    Friend WithEvents myCtrlFlagInteractive As PB

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FG))
        Me.myAreaMain = New System.Windows.Forms.Panel
        Me.myAreaMainR = New SD
        Me.myAreaSplitter = New UB
        Me.myAreaMainL = New System.Windows.Forms.Panel
        Me.myAreaTitle = New System.Windows.Forms.Panel
        Me.myCtrlEditIsDirty = New System.Windows.Forms.Label
        Me.myBtnTitleRefresh = New LB
        Me.myBtnTitleEdit = New LB
        Me.myBtnTitleFullScreen = New LB
        Me.myBtnTitleTools = New LB
        Me.myBtnTitleHelp = New LB
        Me.myBtnFrmMinimize = New LB
        Me.myBtnFrmMaximize = New NB
        Me.myBtnFrmClose = New LB
        Me.myTitleTextLbl = New System.Windows.Forms.Label
        Me.myTitleTextPic = New System.Windows.Forms.PictureBox
        Me.myAreaToolBar = New System.Windows.Forms.Panel
        Me.myBtnToolbarFullScreen = New NB
        Me.myBtnToolbarSearch = New WB
        Me.myBtnToolbarNext = New LB
        Me.myBtnToolbarPrev = New LB
        Me.myBtnToolbarContents = New LB
        Me.myBtnToolbarHistory = New LB
        Me.myBtnToolbarVoice = New NB
        Me.myBtnToolbarBookmark = New LB
        Me.myBtnFrmResize = New LB
        Me.myCtrlFlagDetect3D = New PB
        Me.myCtrlFlagInteractive = New PB
        Me.myAreaMain.SuspendLayout()
        Me.myAreaTitle.SuspendLayout()
        Me.myAreaToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'myAreaMain
        '
        Me.myAreaMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myAreaMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myAreaMain.Controls.Add(Me.myAreaMainR)
        Me.myAreaMain.Controls.Add(Me.myAreaSplitter)
        Me.myAreaMain.Controls.Add(Me.myAreaMainL)
        Me.myAreaMain.Location = New System.Drawing.Point(0, 25)
        Me.myAreaMain.Name = EM.C(34897)
        Me.myAreaMain.Size = New System.Drawing.Size(808, 507)
        Me.myAreaMain.TabIndex = 0
        '
        'myAreaMainR
        '
        Me.myAreaMainR.BackColor = System.Drawing.Color.Black
        Me.myAreaMainR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myAreaMainR.Location = New System.Drawing.Point(200, 0)
        Me.myAreaMainR.Name = EM.C(41183)
        Me.myAreaMainR.Size = New System.Drawing.Size(608, 507)
        Me.myAreaMainR.TabIndex = 2
        '
        'myAreaSplitter
        '
        Me.myAreaSplitter.BackgroundImage = CType(resources.GetObject(EM.C(41206)), System.Drawing.Image)
        Me.myAreaSplitter.Location = New System.Drawing.Point(190, 0)
        Me.myAreaSplitter.AB = Me.myAreaMainL
        Me.myAreaSplitter.MinExtra = 300
        Me.myAreaSplitter.MinSize = 150
        Me.myAreaSplitter.Name = EM.C(41267)
        Me.myAreaSplitter.Size = New System.Drawing.Size(10, 507)
        Me.myAreaSplitter.TabIndex = 1
        Me.myAreaSplitter.TabStop = False
        '
        'myAreaMainL
        '
        Me.myAreaMainL.BackColor = System.Drawing.Color.White
        Me.myAreaMainL.Dock = System.Windows.Forms.DockStyle.Left
        Me.myAreaMainL.Location = New System.Drawing.Point(0, 0)
        Me.myAreaMainL.Name = EM.C(41296)
        Me.myAreaMainL.Size = New System.Drawing.Size(190, 507)
        Me.myAreaMainL.TabIndex = 0
        '
        'myAreaTitle
        '
        Me.myAreaTitle.Controls.Add(Me.myCtrlEditIsDirty)
        Me.myAreaTitle.Controls.Add(Me.myBtnTitleRefresh)
        Me.myAreaTitle.Controls.Add(Me.myBtnTitleEdit)
        Me.myAreaTitle.Controls.Add(Me.myBtnTitleFullScreen)
        Me.myAreaTitle.Controls.Add(Me.myBtnTitleTools)
        Me.myAreaTitle.Controls.Add(Me.myBtnTitleHelp)
        Me.myAreaTitle.Controls.Add(Me.myBtnFrmMinimize)
        Me.myAreaTitle.Controls.Add(Me.myBtnFrmMaximize)
        Me.myAreaTitle.Controls.Add(Me.myBtnFrmClose)
        Me.myAreaTitle.Controls.Add(Me.myTitleTextLbl)
        Me.myAreaTitle.Controls.Add(Me.myTitleTextPic)
        Me.myAreaTitle.Location = New System.Drawing.Point(0, 0)
        Me.myAreaTitle.Name = EM.C(34727)
        Me.myAreaTitle.Size = New System.Drawing.Size(800, 24)
        Me.myAreaTitle.TabIndex = 6
        '
        'myCtrlEditIsDirty
        '
        Me.myCtrlEditIsDirty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlEditIsDirty.BackColor = System.Drawing.Color.Transparent
        Me.myCtrlEditIsDirty.Font = New System.Drawing.Font(EM.C(6000), 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.myCtrlEditIsDirty.Location = New System.Drawing.Point(488, 2)
        Me.myCtrlEditIsDirty.Name = EM.C(41319)
        Me.myCtrlEditIsDirty.Size = New System.Drawing.Size(24, 20)
        Me.myCtrlEditIsDirty.TabIndex = 14
        Me.myCtrlEditIsDirty.Text = EM.C(41354)
        Me.myCtrlEditIsDirty.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'myBtnTitleRefresh
        '
        Me.myBtnTitleRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnTitleRefresh.Location = New System.Drawing.Point(576, 0)
        Me.myBtnTitleRefresh.Name = EM.C(41357)
        Me.myBtnTitleRefresh.Size = New System.Drawing.Size(30, 30)
        Me.myBtnTitleRefresh.TabIndex = 13
        Me.myBtnTitleRefresh.Text = EM.C(34808)
        '
        'myBtnTitleEdit
        '
        Me.myBtnTitleEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnTitleEdit.Location = New System.Drawing.Point(528, 0)
        Me.myBtnTitleEdit.Name = EM.C(41392)
        Me.myBtnTitleEdit.Size = New System.Drawing.Size(30, 30)
        Me.myBtnTitleEdit.TabIndex = 12
        Me.myBtnTitleEdit.Text = EM.C(34808)
        '
        'myBtnTitleFullScreen
        '
        Me.myBtnTitleFullScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnTitleFullScreen.Location = New System.Drawing.Point(650, 0)
        Me.myBtnTitleFullScreen.Name = EM.C(41421)
        Me.myBtnTitleFullScreen.Size = New System.Drawing.Size(30, 30)
        Me.myBtnTitleFullScreen.TabIndex = 8
        Me.myBtnTitleFullScreen.Text = EM.C(34808)
        '
        'myBtnTitleTools
        '
        Me.myBtnTitleTools.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnTitleTools.Location = New System.Drawing.Point(670, 0)
        Me.myBtnTitleTools.Name = EM.C(41462)
        Me.myBtnTitleTools.Size = New System.Drawing.Size(30, 30)
        Me.myBtnTitleTools.TabIndex = 7
        Me.myBtnTitleTools.Text = EM.C(34808)
        '
        'myBtnTitleHelp
        '
        Me.myBtnTitleHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnTitleHelp.Location = New System.Drawing.Point(690, 0)
        Me.myBtnTitleHelp.Name = EM.C(34779)
        Me.myBtnTitleHelp.Size = New System.Drawing.Size(30, 30)
        Me.myBtnTitleHelp.TabIndex = 6
        Me.myBtnTitleHelp.Text = EM.C(34808)
        '
        'myBtnFrmMinimize
        '
        Me.myBtnFrmMinimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnFrmMinimize.Location = New System.Drawing.Point(730, 5)
        Me.myBtnFrmMinimize.Name = EM.C(41493)
        Me.myBtnFrmMinimize.Size = New System.Drawing.Size(30, 30)
        Me.myBtnFrmMinimize.TabIndex = 5
        Me.myBtnFrmMinimize.Text = EM.C(34808)
        '
        'myBtnFrmMaximize
        '
        Me.myBtnFrmMaximize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnFrmMaximize.Location = New System.Drawing.Point(750, 5)
        Me.myBtnFrmMaximize.Name = EM.C(41526)
        Me.myBtnFrmMaximize.Size = New System.Drawing.Size(30, 30)
        Me.myBtnFrmMaximize.TabIndex = 4
        Me.myBtnFrmMaximize.Text = EM.C(41559)
        '
        'myBtnFrmClose
        '
        Me.myBtnFrmClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnFrmClose.Location = New System.Drawing.Point(770, 5)
        Me.myBtnFrmClose.Name = EM.C(34811)
        Me.myBtnFrmClose.Size = New System.Drawing.Size(30, 30)
        Me.myBtnFrmClose.TabIndex = 3
        Me.myBtnFrmClose.Text = EM.C(34838)
        '
        'myTitleTextLbl
        '
        Me.myTitleTextLbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myTitleTextLbl.Location = New System.Drawing.Point(0, 0)
        Me.myTitleTextLbl.Name = EM.C(41562)
        Me.myTitleTextLbl.Size = New System.Drawing.Size(800, 24)
        Me.myTitleTextLbl.TabIndex = 15
        Me.myTitleTextLbl.Text = EM.C(41591)
        Me.myTitleTextLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'myTitleTextPic
        '
        Me.myTitleTextPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myTitleTextPic.Location = New System.Drawing.Point(0, 0)
        Me.myTitleTextPic.Name = EM.C(41616)
        Me.myTitleTextPic.Size = New System.Drawing.Size(800, 24)
        Me.myTitleTextPic.TabIndex = 11
        Me.myTitleTextPic.TabStop = False
        '
        'myAreaToolBar
        '
        Me.myAreaToolBar.Controls.Add(Me.myCtrlFlagInteractive)
        Me.myAreaToolBar.Controls.Add(Me.myCtrlFlagDetect3D)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarFullScreen)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarSearch)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarNext)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarPrev)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarContents)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarHistory)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarVoice)
        Me.myAreaToolBar.Controls.Add(Me.myBtnToolbarBookmark)
        Me.myAreaToolBar.Controls.Add(Me.myBtnFrmResize)
        Me.myAreaToolBar.Location = New System.Drawing.Point(0, 538)
        Me.myAreaToolBar.Name = EM.C(41645)
        Me.myAreaToolBar.Size = New System.Drawing.Size(800, 62)
        Me.myAreaToolBar.TabIndex = 7
        '
        'myBtnToolbarFullScreen
        '
        Me.myBtnToolbarFullScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarFullScreen.Location = New System.Drawing.Point(352, 16)
        Me.myBtnToolbarFullScreen.Name = EM.C(41672)
        Me.myBtnToolbarFullScreen.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarFullScreen.TabIndex = 14
        Me.myBtnToolbarFullScreen.Text = EM.C(41717)
        '
        'myBtnToolbarSearch
        '
        Me.myBtnToolbarSearch.BackgroundImage = CType(resources.GetObject(EM.C(41732)), System.Drawing.Image)
        Me.myBtnToolbarSearch.Location = New System.Drawing.Point(8, 8)
        Me.myBtnToolbarSearch.Name = EM.C(41801)
        Me.myBtnToolbarSearch.Size = New System.Drawing.Size(200, 21)
        Me.myBtnToolbarSearch.TabIndex = 13
        '
        'myBtnToolbarNext
        '
        Me.myBtnToolbarNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarNext.Location = New System.Drawing.Point(696, 21)
        Me.myBtnToolbarNext.Name = EM.C(41838)
        Me.myBtnToolbarNext.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarNext.TabIndex = 12
        Me.myBtnToolbarNext.Text = EM.C(38400)
        '
        'myBtnToolbarPrev
        '
        Me.myBtnToolbarPrev.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarPrev.Location = New System.Drawing.Point(616, 21)
        Me.myBtnToolbarPrev.Name = EM.C(41871)
        Me.myBtnToolbarPrev.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarPrev.TabIndex = 11
        Me.myBtnToolbarPrev.Text = EM.C(38400)
        '
        'myBtnToolbarContents
        '
        Me.myBtnToolbarContents.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarContents.Location = New System.Drawing.Point(536, 16)
        Me.myBtnToolbarContents.Name = EM.C(41904)
        Me.myBtnToolbarContents.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarContents.TabIndex = 10
        Me.myBtnToolbarContents.Text = EM.C(38400)
        '
        'myBtnToolbarHistory
        '
        Me.myBtnToolbarHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarHistory.Location = New System.Drawing.Point(456, 16)
        Me.myBtnToolbarHistory.Name = EM.C(41945)
        Me.myBtnToolbarHistory.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarHistory.TabIndex = 9
        Me.myBtnToolbarHistory.Text = EM.C(41984)
        '
        'myBtnToolbarVoice
        '
        Me.myBtnToolbarVoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarVoice.Location = New System.Drawing.Point(296, 16)
        Me.myBtnToolbarVoice.Name = EM.C(41999)
        Me.myBtnToolbarVoice.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarVoice.TabIndex = 8
        Me.myBtnToolbarVoice.Text = EM.C(41717)
        '
        'myBtnToolbarBookmark
        '
        Me.myBtnToolbarBookmark.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnToolbarBookmark.Location = New System.Drawing.Point(416, 16)
        Me.myBtnToolbarBookmark.Name = EM.C(42034)
        Me.myBtnToolbarBookmark.Size = New System.Drawing.Size(30, 30)
        Me.myBtnToolbarBookmark.TabIndex = 7
        Me.myBtnToolbarBookmark.Text = EM.C(1916)
        '
        'myBtnFrmResize
        '
        Me.myBtnFrmResize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myBtnFrmResize.Location = New System.Drawing.Point(760, 24)
        Me.myBtnFrmResize.Name = EM.C(34868)
        Me.myBtnFrmResize.Size = New System.Drawing.Size(30, 30)
        Me.myBtnFrmResize.TabIndex = 6
        Me.myBtnFrmResize.Text = EM.C(10185)
        '
        'myCtrlFlagDetect3D
        '
        Me.myCtrlFlagDetect3D.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlFlagDetect3D.Location = New System.Drawing.Point(248, 16)
        Me.myCtrlFlagDetect3D.Name = EM.C(42075)
        Me.myCtrlFlagDetect3D.Size = New System.Drawing.Size(30, 30)
        Me.myCtrlFlagDetect3D.TabIndex = 15
        Me.myCtrlFlagDetect3D.Text = EM.C(1916)
        '
        'myCtrlFlagInteractive
        '
        Me.myCtrlFlagInteractive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlFlagInteractive.Location = New System.Drawing.Point(200, 16)
        Me.myCtrlFlagInteractive.Name = EM.C(42112)
        Me.myCtrlFlagInteractive.Size = New System.Drawing.Size(30, 30)
        Me.myCtrlFlagInteractive.TabIndex = 16
        Me.myCtrlFlagInteractive.Text = EM.C(1916)
        '
        'FG
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.myAreaToolBar)
        Me.Controls.Add(Me.myAreaTitle)
        Me.Controls.Add(Me.myAreaMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(600, 480)
        Me.Name = EM.C(42155)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = EM.C(29795)
        Me.myAreaMain.ResumeLayout(False)
        Me.myAreaTitle.ResumeLayout(False)
        Me.myAreaToolBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
