Option Strict On
Option Explicit On

Partial Class PF
    Inherits MF

    'A text box that holds general information
    Friend WithEvents myCtrlInfo As System.Windows.Forms.TextBox

    'A text box that allows the user to enter the title of the page
    Friend WithEvents myCtrlTxtTitle As System.Windows.Forms.TextBox

    Friend WithEvents myCtrlGrpDscr As System.Windows.Forms.GroupBox
    'A text box that holds the description of the page
    Friend WithEvents myCtrlTxtDscr As System.Windows.Forms.TextBox

    'BUttons
    Friend WithEvents myCtrlBtnOk As System.Windows.Forms.Button
    Friend WithEvents myCtrlBtnCancel As System.Windows.Forms.Button
    Friend WithEvents myCtrlGrpTitle As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myCtrlInfo = New System.Windows.Forms.TextBox
        Me.myCtrlBtnOk = New System.Windows.Forms.Button
        Me.myCtrlBtnCancel = New System.Windows.Forms.Button
        Me.myCtrlGrpTitle = New System.Windows.Forms.GroupBox
        Me.myCtrlTxtTitle = New System.Windows.Forms.TextBox
        Me.myCtrlGrpDscr = New System.Windows.Forms.GroupBox
        Me.myCtrlTxtDscr = New System.Windows.Forms.TextBox
        Me.SD.SuspendLayout()
        Me.myCtrlGrpTitle.SuspendLayout()
        Me.myCtrlGrpDscr.SuspendLayout()
        '
        'myCtrlPanel
        '
        Me.SD.Controls.Add(Me.myCtrlGrpDscr)
        Me.SD.Controls.Add(Me.myCtrlGrpTitle)
        Me.SD.Controls.Add(Me.myCtrlBtnCancel)
        Me.SD.Controls.Add(Me.myCtrlBtnOk)
        Me.SD.Controls.Add(Me.myCtrlInfo)
        Me.SD.Name = "myCtrlPanel"
        Me.SD.Size = New System.Drawing.Size(668, 660)
        '
        'myCtrlInfo
        '
        Me.myCtrlInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlInfo.BackColor = System.Drawing.SystemColors.Info
        Me.myCtrlInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myCtrlInfo.Location = New System.Drawing.Point(24, 201)
        Me.myCtrlInfo.Multiline = True
        Me.myCtrlInfo.Name = "myCtrlInfo"
        Me.myCtrlInfo.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.myCtrlInfo.Size = New System.Drawing.Size(428, 80)
        Me.myCtrlInfo.TabIndex = 4
        Me.myCtrlInfo.Text = "Expected output"
        Me.myCtrlInfo.WordWrap = False
        '
        'myCtrlBtnOk
        '
        Me.myCtrlBtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnOk.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnOk.Location = New System.Drawing.Point(56, 307)
        Me.myCtrlBtnOk.Name = "myCtrlBtnOk"
        Me.myCtrlBtnOk.TabIndex = 6
        Me.myCtrlBtnOk.Text = "Ok"
        '
        'myCtrlBtnCancel
        '
        Me.myCtrlBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnCancel.Location = New System.Drawing.Point(144, 307)
        Me.myCtrlBtnCancel.Name = "myCtrlBtnCancel"
        Me.myCtrlBtnCancel.TabIndex = 7
        Me.myCtrlBtnCancel.Text = "Cancel"
        '
        'myCtrlGrpTitle
        '
        Me.myCtrlGrpTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myCtrlGrpTitle.Controls.Add(Me.myCtrlTxtTitle)
        Me.myCtrlGrpTitle.Location = New System.Drawing.Point(16, 8)
        Me.myCtrlGrpTitle.Name = "myCtrlGrpTitle"
        Me.myCtrlGrpTitle.Size = New System.Drawing.Size(584, 40)
        Me.myCtrlGrpTitle.TabIndex = 8
        Me.myCtrlGrpTitle.TabStop = False
        Me.myCtrlGrpTitle.Text = "Entry title"
        '
        'myCtrlTxtTitle
        '
        Me.myCtrlTxtTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlTxtTitle.Location = New System.Drawing.Point(3, 16)
        Me.myCtrlTxtTitle.MaxLength = 512
        Me.myCtrlTxtTitle.Name = "myCtrlTxtTitle"
        Me.myCtrlTxtTitle.Size = New System.Drawing.Size(578, 20)
        Me.myCtrlTxtTitle.TabIndex = 0
        Me.myCtrlTxtTitle.Text = "Short Title"
        '
        'myCtrlGrpDscr
        '
        Me.myCtrlGrpDscr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myCtrlGrpDscr.Controls.Add(Me.myCtrlTxtDscr)
        Me.myCtrlGrpDscr.Location = New System.Drawing.Point(16, 56)
        Me.myCtrlGrpDscr.Name = "myCtrlGrpDscr"
        Me.myCtrlGrpDscr.Size = New System.Drawing.Size(584, 72)
        Me.myCtrlGrpDscr.TabIndex = 9
        Me.myCtrlGrpDscr.TabStop = False
        Me.myCtrlGrpDscr.Text = "Description"
        '
        'myCtrlTxtDscr
        '
        Me.myCtrlTxtDscr.AcceptsReturn = True
        Me.myCtrlTxtDscr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlTxtDscr.Location = New System.Drawing.Point(3, 16)
        Me.myCtrlTxtDscr.MaxLength = 1024
        Me.myCtrlTxtDscr.Multiline = True
        Me.myCtrlTxtDscr.Name = "myCtrlTxtDscr"
        Me.myCtrlTxtDscr.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.myCtrlTxtDscr.Size = New System.Drawing.Size(578, 53)
        Me.myCtrlTxtDscr.TabIndex = 0
        Me.myCtrlTxtDscr.Text = "Long Description"
        Me.myCtrlTxtDscr.WordWrap = False
        '
        'TextWriterForm
        '
        Me.AcceptButton = Me.myCtrlBtnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.myCtrlBtnCancel
        Me.ClientSize = New System.Drawing.Size(350, 330)
        Me.MinimumSize = New System.Drawing.Size(350, 330)
        Me.Name = "TextWriterForm"
        Me.Text = "New File from Template"
        Me.SD.ResumeLayout(False)
        Me.myCtrlGrpTitle.ResumeLayout(False)
        Me.myCtrlGrpDscr.ResumeLayout(False)

    End Sub

End Class
