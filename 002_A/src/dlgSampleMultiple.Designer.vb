Partial Class dlgSampleMultiple

#Region "Dispose(..)"

  ' Dispose implementation MUST NOT be altered using 'protected override function. Add all other class cleanup to this function.
  Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
    If Disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(Disposing)
  End Sub

#End Region

#Region " Windows Form Designer generated code "

  Private components As System.ComponentModel.IContainer

  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents myCtrlColorCmbTextFg As JB
  Friend WithEvents myCtrlColorCmbTextBg As JB
  Friend WithEvents myCtrlColorCmbSearchBg As JB
  Friend WithEvents myCtrlBtnDefaults As System.Windows.Forms.Button
  Friend WithEvents myCtrlSample1 As System.Windows.Forms.Label
  Friend WithEvents myCtrlSample2 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents myCtrlColorCmbSearchFg As JB
  Friend WithEvents myCtrlBtnOk As System.Windows.Forms.Button
  Friend WithEvents myCtrlBtnCancel As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents myCtrlSample3 As System.Windows.Forms.Label
  Friend WithEvents myCtrlFontNameCmb As System.Windows.Forms.ComboBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents myCtrlFontSizeCmb As System.Windows.Forms.ComboBox

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.myCtrlColorCmbTextFg = New A.JB()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.myCtrlColorCmbTextBg = New A.JB()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.myCtrlColorCmbSearchBg = New A.JB()
    Me.myCtrlSample1 = New System.Windows.Forms.Label()
    Me.myCtrlBtnDefaults = New System.Windows.Forms.Button()
    Me.myCtrlSample2 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.myCtrlColorCmbSearchFg = New A.JB()
    Me.myCtrlBtnOk = New System.Windows.Forms.Button()
    Me.myCtrlBtnCancel = New System.Windows.Forms.Button()
    Me.myCtrlFontNameCmb = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.myCtrlSample3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.myCtrlFontSizeCmb = New System.Windows.Forms.ComboBox()
    Me.SuspendLayout()
    '
    'myCtrlColorCmbTextFg
    '
    Me.myCtrlColorCmbTextFg.Color_Default = A.JB.ec_Default.DarkBlue
    Me.myCtrlColorCmbTextFg.Color_Nothing = A.JB.ec_Nothing._Nothing
    Me.myCtrlColorCmbTextFg.Location = New System.Drawing.Point(160, 96)
    Me.myCtrlColorCmbTextFg.Name = "myCtrlColorCmbTextFg"
    Me.myCtrlColorCmbTextFg.AB = System.Drawing.Color.Silver
    Me.myCtrlColorCmbTextFg.Size = New System.Drawing.Size(150, 24)
    Me.myCtrlColorCmbTextFg.TabIndex = 6
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(16, 96)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(112, 23)
    Me.Label3.TabIndex = 7
    Me.Label3.Text = "Цвет шрифта"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(16, 120)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(112, 23)
    Me.Label4.TabIndex = 9
    Me.Label4.Text = "Цвет фона"
    '
    'myCtrlColorCmbTextBg
    '
    Me.myCtrlColorCmbTextBg.Color_Default = A.JB.ec_Default.DarkBlue
    Me.myCtrlColorCmbTextBg.Color_Nothing = A.JB.ec_Nothing._Nothing
    Me.myCtrlColorCmbTextBg.Location = New System.Drawing.Point(160, 120)
    Me.myCtrlColorCmbTextBg.Name = "myCtrlColorCmbTextBg"
    Me.myCtrlColorCmbTextBg.AB = System.Drawing.Color.Brown
    Me.myCtrlColorCmbTextBg.Size = New System.Drawing.Size(150, 24)
    Me.myCtrlColorCmbTextBg.TabIndex = 8
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(16, 192)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(112, 23)
    Me.Label5.TabIndex = 11
    Me.Label5.Text = "Фон поиска"
    '
    'myCtrlColorCmbSearchBg
    '
    Me.myCtrlColorCmbSearchBg.Color_Default = A.JB.ec_Default.DarkBlue
    Me.myCtrlColorCmbSearchBg.Color_Nothing = A.JB.ec_Nothing._Nothing
    Me.myCtrlColorCmbSearchBg.Location = New System.Drawing.Point(160, 192)
    Me.myCtrlColorCmbSearchBg.Name = "myCtrlColorCmbSearchBg"
    Me.myCtrlColorCmbSearchBg.AB = System.Drawing.Color.DarkKhaki
    Me.myCtrlColorCmbSearchBg.Size = New System.Drawing.Size(150, 24)
    Me.myCtrlColorCmbSearchBg.TabIndex = 10
    '
    'myCtrlSample1
    '
    Me.myCtrlSample1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
    Me.myCtrlSample1.Location = New System.Drawing.Point(16, 240)
    Me.myCtrlSample1.Name = "myCtrlSample1"
    Me.myCtrlSample1.Size = New System.Drawing.Size(248, 56)
    Me.myCtrlSample1.TabIndex = 14
    Me.myCtrlSample1.Text = "How is it"
    Me.myCtrlSample1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'myCtrlBtnDefaults
    '
    Me.myCtrlBtnDefaults.Location = New System.Drawing.Point(225, 360)
    Me.myCtrlBtnDefaults.Name = "myCtrlBtnDefaults"
    Me.myCtrlBtnDefaults.Size = New System.Drawing.Size(80, 23)
    Me.myCtrlBtnDefaults.TabIndex = 15
    Me.myCtrlBtnDefaults.Text = "По умолчанию"
    '
    'myCtrlSample2
    '
    Me.myCtrlSample2.Font = New System.Drawing.Font("Tahoma", 14.0!)
    Me.myCtrlSample2.Location = New System.Drawing.Point(152, 272)
    Me.myCtrlSample2.Name = "myCtrlSample2"
    Me.myCtrlSample2.Size = New System.Drawing.Size(112, 48)
    Me.myCtrlSample2.TabIndex = 16
    Me.myCtrlSample2.Text = "How is it"
    Me.myCtrlSample2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(16, 168)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(112, 23)
    Me.Label7.TabIndex = 19
    Me.Label7.Text = "Цвет поиска"
    '
    'myCtrlColorCmbSearchFg
    '
    Me.myCtrlColorCmbSearchFg.Color_Default = A.JB.ec_Default.DarkBlue
    Me.myCtrlColorCmbSearchFg.Color_Nothing = A.JB.ec_Nothing._Nothing
    Me.myCtrlColorCmbSearchFg.Location = New System.Drawing.Point(160, 168)
    Me.myCtrlColorCmbSearchFg.Name = "myCtrlColorCmbSearchFg"
    Me.myCtrlColorCmbSearchFg.AB = System.Drawing.Color.Yellow
    Me.myCtrlColorCmbSearchFg.Size = New System.Drawing.Size(150, 24)
    Me.myCtrlColorCmbSearchFg.TabIndex = 18
    '
    'myCtrlBtnOk
    '
    Me.myCtrlBtnOk.Location = New System.Drawing.Point(25, 360)
    Me.myCtrlBtnOk.Name = "myCtrlBtnOk"
    Me.myCtrlBtnOk.TabIndex = 20
    Me.myCtrlBtnOk.Text = "Ок"
    '
    'myCtrlBtnCancel
    '
    Me.myCtrlBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.myCtrlBtnCancel.Location = New System.Drawing.Point(129, 360)
    Me.myCtrlBtnCancel.Name = "myCtrlBtnCancel"
    Me.myCtrlBtnCancel.TabIndex = 21
    Me.myCtrlBtnCancel.Text = "Отмена"
    '
    'myCtrlFontNameCmb
    '
    Me.myCtrlFontNameCmb.Location = New System.Drawing.Point(96, 24)
    Me.myCtrlFontNameCmb.Name = "myCtrlFontNameCmb"
    Me.myCtrlFontNameCmb.Size = New System.Drawing.Size(121, 21)
    Me.myCtrlFontNameCmb.TabIndex = 22
    Me.myCtrlFontNameCmb.Text = "ComboBox1"
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(16, 24)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(64, 23)
    Me.Label1.TabIndex = 23
    Me.Label1.Text = "Шрифт"
    '
    'myCtrlSample3
    '
    Me.myCtrlSample3.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
    Me.myCtrlSample3.Location = New System.Drawing.Point(16, 288)
    Me.myCtrlSample3.Name = "myCtrlSample3"
    Me.myCtrlSample3.Size = New System.Drawing.Size(248, 56)
    Me.myCtrlSample3.TabIndex = 24
    Me.myCtrlSample3.Text = "How is it"
    Me.myCtrlSample3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(16, 56)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(64, 23)
    Me.Label2.TabIndex = 26
    Me.Label2.Text = "Размер"
    '
    'myCtrlFontSizeCmb
    '
    Me.myCtrlFontSizeCmb.Location = New System.Drawing.Point(96, 56)
    Me.myCtrlFontSizeCmb.Name = "myCtrlFontSizeCmb"
    Me.myCtrlFontSizeCmb.Size = New System.Drawing.Size(121, 21)
    Me.myCtrlFontSizeCmb.TabIndex = 25
    Me.myCtrlFontSizeCmb.Text = "ComboBox1"
    '
    'dlgSampleMultiple
    '
    Me.AcceptButton = Me.myCtrlBtnOk
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.myCtrlBtnCancel
    Me.ClientSize = New System.Drawing.Size(330, 408)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.myCtrlFontSizeCmb)
    Me.Controls.Add(Me.myCtrlSample2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.myCtrlFontNameCmb)
    Me.Controls.Add(Me.myCtrlBtnCancel)
    Me.Controls.Add(Me.myCtrlBtnOk)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.myCtrlColorCmbSearchFg)
    Me.Controls.Add(Me.myCtrlBtnDefaults)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.myCtrlColorCmbSearchBg)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.myCtrlColorCmbTextBg)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.myCtrlColorCmbTextFg)
    Me.Controls.Add(Me.myCtrlSample1)
    Me.Controls.Add(Me.myCtrlSample3)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "dlgSampleMultiple"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Цвет поиска"
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
