Partial Class WB
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Clean()
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents myTextBox As System.Windows.Forms.TextBox
  Friend WithEvents myButton As LB
  Friend WithEvents myPicLeft As System.Windows.Forms.PictureBox
  Friend WithEvents myPicLabel As System.Windows.Forms.PictureBox
  Friend WithEvents myCtrlToolTip As System.Windows.Forms.ToolTip

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.myTextBox = New System.Windows.Forms.TextBox
    Me.myButton = New LB
    Me.myPicLeft = New System.Windows.Forms.PictureBox
    Me.myPicLabel = New System.Windows.Forms.PictureBox
    Me.myCtrlToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.SuspendLayout()
    '
    'myTextBox
    '
    Me.myTextBox.Anchor = CType(System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.myTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.myTextBox.Location = New System.Drawing.Point(50, 16)
    Me.myTextBox.Name = EM.C(7754)
    Me.myTextBox.Size = New System.Drawing.Size(310, 13)
    Me.myTextBox.TabIndex = 1
    Me.myTextBox.Text = EM.C(7773)
    '
    'myButton
    '
    Me.myButton.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.myButton.Location = New System.Drawing.Point(365, 16)
    Me.myButton.Name = EM.C(7792)
    Me.myButton.Size = New System.Drawing.Size(30, 30)
    Me.myButton.TabIndex = 2
    Me.myButton.Text = EM.C(7809)
    '
    'myPicLeft
    '
    Me.myPicLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.myPicLeft.Location = New System.Drawing.Point(40, 0)
    Me.myPicLeft.Name = EM.C(7814)
    Me.myPicLeft.Size = New System.Drawing.Size(8, 50)
    Me.myPicLeft.TabIndex = 3
    Me.myPicLeft.TabStop = False
    '
    'myPicLabel
    '
    Me.myPicLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.myPicLabel.Location = New System.Drawing.Point(8, 0)
    Me.myPicLabel.Name = EM.C(7833)
    Me.myPicLabel.Size = New System.Drawing.Size(32, 50)
    Me.myPicLabel.TabIndex = 4
    Me.myPicLabel.TabStop = False
    '
    'WhiteButton
    '
    Me.Controls.Add(Me.myPicLabel)
    Me.Controls.Add(Me.myPicLeft)
    Me.Controls.Add(Me.myButton)
    Me.Controls.Add(Me.myTextBox)
    Me.Name = EM.C(7854)
    Me.Size = New System.Drawing.Size(400, 150)
    Me.ResumeLayout(False)

  End Sub
End Class
