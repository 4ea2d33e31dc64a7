Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Partial Class ControlString
    Inherits System.Windows.Forms.UserControl


    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlStrTitle As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.myCtrlStrTitle = New System.Windows.Forms.TextBox
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox9.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlStrTitle})
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(250, 40)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Sample Title "
        '
        'myCtrlStrTitle
        '
        Me.myCtrlStrTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myCtrlStrTitle.Location = New System.Drawing.Point(8, 16)
        Me.myCtrlStrTitle.Name = "myCtrlStrTitle"
        Me.myCtrlStrTitle.Size = New System.Drawing.Size(232, 20)
        Me.myCtrlStrTitle.TabIndex = 1
        Me.myCtrlStrTitle.Text = "Title"
        '
        'ControlString
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox9})
        Me.Name = "ControlString"
        Me.Size = New System.Drawing.Size(250, 40)
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
