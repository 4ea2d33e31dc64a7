<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UControlQueryToolComment
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlStrText As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.myCtrlStrText = New System.Windows.Forms.TextBox
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox9.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlStrText})
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(250, 80)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Text "
        '
        'myCtrlStrText
        '
        Me.myCtrlStrText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myCtrlStrText.Location = New System.Drawing.Point(8, 16)
        Me.myCtrlStrText.Multiline = True
        Me.myCtrlStrText.Name = "myCtrlStrText"
        Me.myCtrlStrText.Size = New System.Drawing.Size(232, 60)
        Me.myCtrlStrText.TabIndex = 1
        Me.myCtrlStrText.Text = ""
        '
        'UControlQueryToolControl
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox9})
        Me.Name = "UControlQueryToolControl"
        Me.Size = New System.Drawing.Size(250, 80)
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
