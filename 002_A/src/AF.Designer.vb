Partial Class AF
    Inherits A.MF

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myCtrlMsg As System.Windows.Forms.TextBox

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Release the components
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myCtrlMsg = New System.Windows.Forms.TextBox
        Me.SD.SuspendLayout()
        Me.SuspendLayout()
        '
        'SD
        '
        Me.SD.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlMsg})
        Me.SD.Size = New System.Drawing.Size(280, 203)
        Me.SD.Visible = True
        '
        'myCtrlMsg
        '
        Me.myCtrlMsg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myCtrlMsg.BackColor = System.Drawing.Color.White
        Me.myCtrlMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.myCtrlMsg.Enabled = False
        Me.myCtrlMsg.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.myCtrlMsg.Location = New System.Drawing.Point(10, 8)
        Me.myCtrlMsg.Multiline = True
        Me.myCtrlMsg.Name = "LD"
        Me.myCtrlMsg.Size = New System.Drawing.Size(262, 184)
        Me.myCtrlMsg.TabIndex = 4
        Me.myCtrlMsg.Text = ""
        '
        'AF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(300, 300)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SD})
        Me.Name = "AF"
        Me.Text = "Data & Time"
        Me.SD.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
