Partial Class JB

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (Me.components Is Nothing) Then
        Me.components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  Friend WithEvents S As System.Windows.Forms.ComboBox

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    Me.S = New System.Windows.Forms.ComboBox
    Me.SuspendLayout()
    ' 
    ' S
    ' 
    Me.S.Dock = System.Windows.Forms.DockStyle.Fill
    Me.S.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.S.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.S.Name = EM.C(2584)
    Me.S.Size = New System.Drawing.Size(150, 21)
    Me.S.TabIndex = 0
    ' 
    ' ColorComboBox
    ' 
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.S})
    Me.Name = EM.C(2601)
    Me.Size = New System.Drawing.Size(150, 24)
    Me.ResumeLayout(False)

  End Sub

End Class
