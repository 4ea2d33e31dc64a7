Option Explicit On
Option Strict On

Partial Class QF
    Inherits MF

    'a control that holds general information
    Friend WithEvents myCtrlInfo As System.Windows.Forms.TextBox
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
        Me.myCtrlInfo = New System.Windows.Forms.TextBox()
        Me.SD.SuspendLayout()
        '
        'myCtrlPanel
        '
        Me.SD.Controls.Add(Me.myCtrlInfo)
        Me.SD.Name = "myCtrlPanel"
        Me.SD.Size = New System.Drawing.Size(442, 288)
        '
        'myCtrlInfo
        '
        Me.myCtrlInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlInfo.BackColor = System.Drawing.SystemColors.Info
        Me.myCtrlInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myCtrlInfo.Location = New System.Drawing.Point(16, 10)
        Me.myCtrlInfo.Multiline = True
        Me.myCtrlInfo.Name = "myCtrlInfo"
        Me.myCtrlInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.myCtrlInfo.Size = New System.Drawing.Size(362, 269)
        Me.myCtrlInfo.TabIndex = 4
        Me.myCtrlInfo.Text = "Expected output"
        Me.myCtrlInfo.WordWrap = False
        '
        'InfoPageFile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(350, 300)
        Me.MinimumSize = New System.Drawing.Size(320, 180)
        Me.Name = "InfoPageFile"
        Me.Text = "About Page"
        Me.SD.ResumeLayout(False)

    End Sub

End Class
