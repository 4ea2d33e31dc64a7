Partial Public Class PE
    Inherits A.MF

    'Required by the Windows Form Designer 
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myCtrlPicBg As System.Windows.Forms.PictureBox
    Friend WithEvents myCtrlLblVersion As System.Windows.Forms.Label
    Friend WithEvents myCtrlLinkSeltezo As System.Windows.Forms.LinkLabel

    'Form overrides dispose to clean up the component list. 
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required for Windows Form Designer support 
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myCtrlPicBg = New System.Windows.Forms.PictureBox
        Me.myCtrlLblVersion = New System.Windows.Forms.Label
        Me.myCtrlLinkSeltezo = New System.Windows.Forms.LinkLabel
        Me.SD.SuspendLayout()
        CType(Me.myCtrlPicBg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SD
        '
        Me.SD.Controls.Add(Me.myCtrlLinkSeltezo)
        Me.SD.Controls.Add(Me.myCtrlLblVersion)
        Me.SD.Controls.Add(Me.myCtrlPicBg)
        Me.SD.Location = New System.Drawing.Point(10, 65)
        Me.SD.Size = New System.Drawing.Size(592, 344)
        '
        'myCtrlPicBg
        '
        Me.myCtrlPicBg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlPicBg.Location = New System.Drawing.Point(19, 0)
        Me.myCtrlPicBg.Name = "myCtrlPicBg"
        Me.myCtrlPicBg.Size = New System.Drawing.Size(564, 344)
        Me.myCtrlPicBg.TabIndex = 0
        Me.myCtrlPicBg.TabStop = False
        '
        'myCtrlLblVersion
        '
        Me.myCtrlLblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlLblVersion.BackColor = System.Drawing.Color.Black
        Me.myCtrlLblVersion.Font = New System.Drawing.Font("Verdana", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.myCtrlLblVersion.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.myCtrlLblVersion.Location = New System.Drawing.Point(245, -26)
        Me.myCtrlLblVersion.Name = "myCtrlLblVersion"
        Me.myCtrlLblVersion.Size = New System.Drawing.Size(309, 317)
        Me.myCtrlLblVersion.TabIndex = 1
        Me.myCtrlLblVersion.Text = "kjdklfsdkh"
        Me.myCtrlLblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlLinkSeltezo
        '
        Me.myCtrlLinkSeltezo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlLinkSeltezo.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.myCtrlLinkSeltezo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(177, Byte))
        Me.myCtrlLinkSeltezo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.myCtrlLinkSeltezo.LinkColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.myCtrlLinkSeltezo.Location = New System.Drawing.Point(459, 100)
        Me.myCtrlLinkSeltezo.Name = "myCtrlLinkSeltezo"
        Me.myCtrlLinkSeltezo.Size = New System.Drawing.Size(120, 27)
        Me.myCtrlLinkSeltezo.TabIndex = 2
        Me.myCtrlLinkSeltezo.TabStop = True
        Me.myCtrlLinkSeltezo.Text = "www.seltezo.com"
        Me.myCtrlLinkSeltezo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MJ1_PopupB
        '
        Me.ClientSize = New System.Drawing.Size(616, 456)
        Me.MinimumSize = New System.Drawing.Size(120, 115)
        Me.Name = "MJ1_PopupB"
        Me.Text = "Seltezo Draw Component"
        Me.SD.ResumeLayout(False)
        CType(Me.myCtrlPicBg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
