Option Explicit On
Option Strict On

Partial Class SF
    Inherits MF

    'Required designer variable 
    Friend WithEvents myCtrlPagesList As System.Windows.Forms.ListView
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
        'myCtrlPagesList
        Me.myCtrlPagesList = New System.Windows.Forms.ListView
        Me.SD.SuspendLayout()
        Me.SuspendLayout()
        '
        'myCtrlPanel
        '
        Me.SD.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlPagesList})
        Me.SD.Size = New System.Drawing.Size(318, 212)
        Me.SD.Visible = True
        '
        'myCtrlPagesList
        '
        Me.myCtrlPagesList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlPagesList.Location = New System.Drawing.Point(8, 8)
        Me.myCtrlPagesList.Name = "myCtrlPagesList"
        Me.myCtrlPagesList.Size = New System.Drawing.Size(300, 200)
        Me.myCtrlPagesList.TabIndex = 12
        '
        'InfoPageSel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 300)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SD})
        Me.MinimumSize = New System.Drawing.Size(320, 180)
        Me.Name = "InfoPageSel"
        Me.Text = "Selection"
        Me.SD.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
