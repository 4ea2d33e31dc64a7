Partial Class JD
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            CleanIt()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myP As System.Windows.Forms.PictureBox
    Friend WithEvents myLinkLbl As System.Windows.Forms.LinkLabel
    Private WithEvents myMediaMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mniLaunch As System.Windows.Forms.MenuItem
    Friend WithEvents mniSep01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mniSep02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniPositioningEnable As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myP = New System.Windows.Forms.PictureBox()
        Me.myLinkLbl = New System.Windows.Forms.LinkLabel()
        Me.myMediaMenu = New System.Windows.Forms.ContextMenu()
        Me.mniLaunch = New System.Windows.Forms.MenuItem()
        Me.mniSep01 = New System.Windows.Forms.MenuItem()
        Me.mniInfo = New System.Windows.Forms.MenuItem()
        Me.mniPositioningEnable = New System.Windows.Forms.MenuItem()
        Me.mniSep02 = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'myP
        '
        Me.myP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myP.Location = New System.Drawing.Point(1, 1)
        Me.myP.Name = "myP"
        Me.myP.Size = New System.Drawing.Size(148, 110)
        Me.myP.TabIndex = 0
        Me.myP.TabStop = False
        '
        'myLinkLbl
        '
        Me.myLinkLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myLinkLbl.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myLinkLbl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.myLinkLbl.Location = New System.Drawing.Point(104, 82)
        Me.myLinkLbl.Name = "myLinkLbl"
        Me.myLinkLbl.Size = New System.Drawing.Size(40, 18)
        Me.myLinkLbl.TabIndex = 4
        Me.myLinkLbl.TabStop = True
        Me.myLinkLbl.Text = "more"
        Me.myLinkLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'myMediaMenu
        '
        Me.myMediaMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniLaunch, Me.mniSep01, Me.mniPositioningEnable, Me.mniSep02, Me.mniInfo})
        '
        'mniLaunch
        '
        Me.mniLaunch.Index = 0
        Me.mniLaunch.Text = "Launch"
        '
        'mniSep01
        '
        Me.mniSep01.Index = 1
        Me.mniSep01.Text = "-"
        '
        'mniInfo
        '
        Me.mniInfo.Index = 4
        Me.mniInfo.Text = "Info"
        '
        'mniPositioningEnable
        '
        Me.mniPositioningEnable.Index = 2
        Me.mniPositioningEnable.Text = "enable auto positioning"
        '
        'mniSep02
        '
        Me.mniSep02.Index = 3
        Me.mniSep02.Text = "-"
        '
        'JD
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myLinkLbl, Me.myP})
        Me.Name = "JD"
        Me.Size = New System.Drawing.Size(150, 112)
        Me.ResumeLayout(False)

    End Sub

End Class
