Partial Class BF
    Inherits QE

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " myPageFormat Tab "
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents myColByCtrl As System.Windows.Forms.RadioButton
    Friend WithEvents myColByText As System.Windows.Forms.RadioButton
    Friend WithEvents myTextColorsFg As System.Windows.Forms.Button
    Friend WithEvents myTextColorsBg As System.Windows.Forms.Button
#End Region

#Region " myAppearanceTab Tab "
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbToolTips As System.Windows.Forms.ComboBox
#End Region

#Region " General "
    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
#End Region

#Region " More "
    Friend WithEvents TabPageMore As System.Windows.Forms.TabPage
#End Region

#Region " Debug "
    Friend WithEvents TabPageDebug As System.Windows.Forms.TabPage
    Friend WithEvents myDebugList As System.Windows.Forms.CheckedListBox
    Friend WithEvents myChkForceClose As System.Windows.Forms.CheckBox
#End Region

#Region " View Page "
    Friend WithEvents TabPageViewPage As System.Windows.Forms.TabPage
    Friend WithEvents myChkShowPageTitle As System.Windows.Forms.CheckBox
    Friend WithEvents myChkShowPageText As System.Windows.Forms.CheckBox
    Friend WithEvents myChkShowPagePath As System.Windows.Forms.CheckBox
#End Region

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabPageGeneral = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.myTextColorsBg = New System.Windows.Forms.Button
        Me.myTextColorsFg = New System.Windows.Forms.Button
        Me.myColByText = New System.Windows.Forms.RadioButton
        Me.myColByCtrl = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TabPageMore = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbToolTips = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageViewPage = New System.Windows.Forms.TabPage
        Me.myChkShowPagePath = New System.Windows.Forms.CheckBox
        Me.myChkShowPageText = New System.Windows.Forms.CheckBox
        Me.myChkShowPageTitle = New System.Windows.Forms.CheckBox
        Me.TabPageDebug = New System.Windows.Forms.TabPage
        Me.myChkForceClose = New System.Windows.Forms.CheckBox
        Me.myDebugList = New System.Windows.Forms.CheckedListBox
        Me.TabPageGeneral.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageMore.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageViewPage.SuspendLayout()
        Me.TabPageDebug.SuspendLayout()
        Me.SuspendLayout()
        '
        'JB
        '
        Me.buttonOK.Location = New System.Drawing.Point(80, 280)
        Me.buttonOK.Visible = True
        '
        'KB
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(216, 280)
        Me.ButtonCancel.Visible = True
        '
        'TabPageGeneral
        '
        Me.TabPageGeneral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPageGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.CheckBox1})
        Me.TabPageGeneral.Font = New System.Drawing.Font("", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TabPageGeneral.Location = New System.Drawing.Point(4, 31)
        Me.TabPageGeneral.Name = ""
        Me.TabPageGeneral.Size = New System.Drawing.Size(376, 181)
        Me.TabPageGeneral.TabIndex = 0
        Me.TabPageGeneral.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.myTextColorsBg, Me.myTextColorsFg, Me.myColByText, Me.myColByCtrl})
        Me.GroupBox1.Location = New System.Drawing.Point(24, 64)
        Me.GroupBox1.Name = ""
        Me.GroupBox1.Size = New System.Drawing.Size(328, 88)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ""
        '
        'myTextColorsBg
        '
        Me.myTextColorsBg.Font = New System.Drawing.Font("", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myTextColorsBg.Location = New System.Drawing.Point(256, 56)
        Me.myTextColorsBg.Name = ""
        Me.myTextColorsBg.Size = New System.Drawing.Size(64, 24)
        Me.myTextColorsBg.TabIndex = 3
        Me.myTextColorsBg.Text = ""
        '
        'myTextColorsFg
        '
        Me.myTextColorsFg.Font = New System.Drawing.Font("", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myTextColorsFg.Location = New System.Drawing.Point(256, 24)
        Me.myTextColorsFg.Name = ""
        Me.myTextColorsFg.Size = New System.Drawing.Size(64, 24)
        Me.myTextColorsFg.TabIndex = 2
        Me.myTextColorsFg.Text = ""
        '
        'myColByText
        '
        Me.myColByText.Location = New System.Drawing.Point(136, 40)
        Me.myColByText.Name = ""
        Me.myColByText.Size = New System.Drawing.Size(104, 40)
        Me.myColByText.TabIndex = 1
        Me.myColByText.Text = ""
        '
        'myColByCtrl
        '
        Me.myColByCtrl.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.myColByCtrl.Location = New System.Drawing.Point(24, 40)
        Me.myColByCtrl.Name = ""
        Me.myColByCtrl.Size = New System.Drawing.Size(104, 40)
        Me.myColByCtrl.TabIndex = 0
        Me.myColByCtrl.Text = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(26, 16)
        Me.CheckBox1.Name = ""
        Me.CheckBox1.Size = New System.Drawing.Size(320, 32)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = ""
        '
        'TabPageMore
        '
        Me.TabPageMore.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.Label1})
        Me.TabPageMore.Font = New System.Drawing.Font("", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TabPageMore.Location = New System.Drawing.Point(4, 31)
        Me.TabPageMore.Name = ""
        Me.TabPageMore.Size = New System.Drawing.Size(376, 181)
        Me.TabPageMore.TabIndex = 1
        Me.TabPageMore.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbToolTips})
        Me.GroupBox2.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox2.Name = ""
        Me.GroupBox2.Size = New System.Drawing.Size(160, 72)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = ""
        '
        'cmbToolTips
        '
        Me.cmbToolTips.Items.AddRange(New Object() {"Bottom", "Top"})
        Me.cmbToolTips.Location = New System.Drawing.Point(16, 32)
        Me.cmbToolTips.Name = ""
        Me.cmbToolTips.Size = New System.Drawing.Size(121, 24)
        Me.cmbToolTips.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 112)
        Me.Label1.Name = ""
        Me.Label1.Size = New System.Drawing.Size(272, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPageGeneral, Me.TabPageViewPage, Me.TabPageDebug, Me.TabPageMore})
        Me.TabControl1.Font = New System.Drawing.Font("", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(71, 27)
        Me.TabControl1.Location = New System.Drawing.Point(56, 32)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = ""
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(384, 216)
        Me.TabControl1.TabIndex = 3
        '
        'TabPageViewPage
        '
        Me.TabPageViewPage.Controls.AddRange(New System.Windows.Forms.Control() {Me.myChkShowPagePath, Me.myChkShowPageText, Me.myChkShowPageTitle})
        Me.TabPageViewPage.Location = New System.Drawing.Point(4, 31)
        Me.TabPageViewPage.Name = ""
        Me.TabPageViewPage.Size = New System.Drawing.Size(376, 181)
        Me.TabPageViewPage.TabIndex = 3
        Me.TabPageViewPage.Text = ""
        '
        'myChkShowPagePath
        '
        Me.myChkShowPagePath.Location = New System.Drawing.Point(24, 128)
        Me.myChkShowPagePath.Name = ""
        Me.myChkShowPagePath.Size = New System.Drawing.Size(320, 32)
        Me.myChkShowPagePath.TabIndex = 5
        Me.myChkShowPagePath.Text = ""
        '
        'myChkShowPageText
        '
        Me.myChkShowPageText.Location = New System.Drawing.Point(28, 74)
        Me.myChkShowPageText.Name = ""
        Me.myChkShowPageText.Size = New System.Drawing.Size(320, 32)
        Me.myChkShowPageText.TabIndex = 4
        Me.myChkShowPageText.Text = ""
        '
        'myChkShowPageTitle
        '
        Me.myChkShowPageTitle.Location = New System.Drawing.Point(28, 24)
        Me.myChkShowPageTitle.Name = ""
        Me.myChkShowPageTitle.Size = New System.Drawing.Size(320, 32)
        Me.myChkShowPageTitle.TabIndex = 3
        Me.myChkShowPageTitle.Text = ""
        '
        'TabPageDebug
        '
        Me.TabPageDebug.Controls.AddRange(New System.Windows.Forms.Control() {Me.myChkForceClose, Me.myDebugList})
        Me.TabPageDebug.Location = New System.Drawing.Point(4, 31)
        Me.TabPageDebug.Name = ""
        Me.TabPageDebug.Size = New System.Drawing.Size(376, 181)
        Me.TabPageDebug.TabIndex = 2
        Me.TabPageDebug.Text = ""
        '
        'myChkForceClose
        '
        Me.myChkForceClose.Location = New System.Drawing.Point(28, 16)
        Me.myChkForceClose.Name = ""
        Me.myChkForceClose.Size = New System.Drawing.Size(320, 32)
        Me.myChkForceClose.TabIndex = 3
        Me.myChkForceClose.Text = ""
        '
        'myDebugList
        '
        Me.myDebugList.CheckOnClick = True
        Me.myDebugList.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myDebugList.Items.AddRange(New Object() {"", "", "", ""})
        Me.myDebugList.Location = New System.Drawing.Point(32, 72)
        Me.myDebugList.Name = ""
        Me.myDebugList.Size = New System.Drawing.Size(192, 88)
        Me.myDebugList.TabIndex = 0
        Me.myDebugList.ThreeDCheckBoxes = True
        '
        'BF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(10, 27)
        Me.ClientSize = New System.Drawing.Size(490, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ButtonCancel, Me.buttonOK, Me.TabControl1})
        Me.Name = ""
        Me.Text = ""
        Me.TabPageGeneral.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPageMore.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageViewPage.ResumeLayout(False)
        Me.TabPageDebug.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
