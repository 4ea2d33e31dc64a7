Partial Class RE
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer 
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents myCtrlTab As System.Windows.Forms.TabControl
    Friend WithEvents myCtrlTabPage_1DebugMessages As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabPage_2MediumAlignment As System.Windows.Forms.TabPage
    Friend WithEvents myText As System.Windows.Forms.TextBox
    Friend WithEvents myCtrlAlignment As WC
    Friend WithEvents myCtrlBtnSync As System.Windows.Forms.Button
    Friend WithEvents myCtrlBtnColors As System.Windows.Forms.Button
    Friend WithEvents myCtrlChkFull As System.Windows.Forms.CheckBox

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
        Me.btnClose = New System.Windows.Forms.Button
        Me.myCtrlTab = New System.Windows.Forms.TabControl
        Me.myCtrlTabPage_1DebugMessages = New System.Windows.Forms.TabPage
        Me.myText = New System.Windows.Forms.TextBox
        Me.myCtrlTabPage_2MediumAlignment = New System.Windows.Forms.TabPage
        Me.myCtrlBtnColors = New System.Windows.Forms.Button
        Me.myCtrlChkFull = New System.Windows.Forms.CheckBox
        Me.myCtrlBtnSync = New System.Windows.Forms.Button
        Me.myCtrlAlignment = New WC
        Me.myCtrlTab.SuspendLayout()
        Me.myCtrlTabPage_1DebugMessages.SuspendLayout()
        Me.myCtrlTabPage_2MediumAlignment.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(109, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(79, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'myCtrlTab
        '
        Me.myCtrlTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabPage_1DebugMessages, Me.myCtrlTabPage_2MediumAlignment})
        Me.myCtrlTab.Location = New System.Drawing.Point(5, 5)
        Me.myCtrlTab.Name = "myCtrlTab"
        Me.myCtrlTab.SelectedIndex = 0
        Me.myCtrlTab.Size = New System.Drawing.Size(284, 227)
        Me.myCtrlTab.TabIndex = 2
        '
        'myCtrlTabPage_1DebugMessages
        '
        Me.myCtrlTabPage_1DebugMessages.Controls.AddRange(New System.Windows.Forms.Control() {Me.myText})
        Me.myCtrlTabPage_1DebugMessages.Location = New System.Drawing.Point(4, 22)
        Me.myCtrlTabPage_1DebugMessages.Name = "myCtrlTabPage_1DebugMessages"
        Me.myCtrlTabPage_1DebugMessages.Size = New System.Drawing.Size(276, 201)
        Me.myCtrlTabPage_1DebugMessages.TabIndex = 0
        Me.myCtrlTabPage_1DebugMessages.Text = "Debug Messages (only Patty should see this)"
        '
        'myText
        '
        Me.myText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myText.Multiline = True
        Me.myText.Name = "myText"
        Me.myText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.myText.Size = New System.Drawing.Size(276, 201)
        Me.myText.TabIndex = 1
        Me.myText.Text = "myText"
        '
        'myCtrlTabPage_2MediumAlignment
        '
        Me.myCtrlTabPage_2MediumAlignment.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlBtnColors, Me.myCtrlChkFull, Me.myCtrlBtnSync, Me.myCtrlAlignment})
        Me.myCtrlTabPage_2MediumAlignment.Location = New System.Drawing.Point(4, 22)
        Me.myCtrlTabPage_2MediumAlignment.Name = "myCtrlTabPage_2MediumAlignment"
        Me.myCtrlTabPage_2MediumAlignment.Size = New System.Drawing.Size(276, 201)
        Me.myCtrlTabPage_2MediumAlignment.TabIndex = 1
        Me.myCtrlTabPage_2MediumAlignment.Text = "Test Medium Alignment"
        '
        'myCtrlBtnColors
        '
        Me.myCtrlBtnColors.Location = New System.Drawing.Point(184, 24)
        Me.myCtrlBtnColors.Name = "myCtrlBtnColors"
        Me.myCtrlBtnColors.TabIndex = 3
        Me.myCtrlBtnColors.Text = "Use Colors"
        '
        'myCtrlChkFull
        '
        Me.myCtrlChkFull.Location = New System.Drawing.Point(24, 16)
        Me.myCtrlChkFull.Name = "myCtrlChkFull"
        Me.myCtrlChkFull.TabIndex = 2
        Me.myCtrlChkFull.Text = "Checkbox"
        '
        'myCtrlBtnSync
        '
        Me.myCtrlBtnSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.myCtrlBtnSync.Location = New System.Drawing.Point(16, 160)
        Me.myCtrlBtnSync.Name = "myCtrlBtnSync"
        Me.myCtrlBtnSync.Size = New System.Drawing.Size(140, 23)
        Me.myCtrlBtnSync.TabIndex = 1
        Me.myCtrlBtnSync.Text = "synchronize"
        '
        'myCtrlAlignment
        '
        Me.myCtrlAlignment.Location = New System.Drawing.Point(16, 48)
        Me.myCtrlAlignment.Alignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.myCtrlAlignment.Name = "myCtrlAlignment"
        Me.myCtrlAlignment.Size = New System.Drawing.Size(140, 104)
        Me.myCtrlAlignment.TabIndex = 0
        '
        'RE
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 273)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTab, Me.btnClose})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Test Window"
        Me.TopMost = True
        Me.myCtrlTab.ResumeLayout(False)
        Me.myCtrlTabPage_1DebugMessages.ResumeLayout(False)
        Me.myCtrlTabPage_2MediumAlignment.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
