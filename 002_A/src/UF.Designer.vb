Partial Class UF
    Inherits MF

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            mcCloseWindow()
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents myAreaSearchString As System.Windows.Forms.Panel
    Friend WithEvents myCtrlSearchStringLbl As System.Windows.Forms.Label
    Friend WithEvents myCtrlPagesList As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myAreaSearchString = New System.Windows.Forms.Panel
        Me.myCtrlSearchStringLbl = New System.Windows.Forms.Label
        Me.myCtrlPagesList = New System.Windows.Forms.ListView
        Me.SD.SuspendLayout()
        Me.myAreaSearchString.SuspendLayout()
        Me.SuspendLayout()
        '
        'SD
        '
        Me.SD.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlPagesList, Me.myAreaSearchString})
        Me.SD.Size = New System.Drawing.Size(304, 354)
        Me.SD.Visible = True
        '
        'myAreaSearchString
        '
        Me.myAreaSearchString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myAreaSearchString.BackColor = System.Drawing.Color.White
        Me.myAreaSearchString.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.myAreaSearchString.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlSearchStringLbl})
        Me.myAreaSearchString.Location = New System.Drawing.Point(14, 8)
        Me.myAreaSearchString.Name = EM.C(37992)
        Me.myAreaSearchString.Size = New System.Drawing.Size(274, 46)
        Me.myAreaSearchString.TabIndex = 0
        '
        'myCtrlSearchStringLbl
        '
        Me.myCtrlSearchStringLbl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlSearchStringLbl.Font = New System.Drawing.Font(EM.C(6000), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlSearchStringLbl.ForeColor = System.Drawing.Color.Red
        Me.myCtrlSearchStringLbl.Location = New System.Drawing.Point(8, 8)
        Me.myCtrlSearchStringLbl.Name = EM.C(38029)
        Me.myCtrlSearchStringLbl.Size = New System.Drawing.Size(252, 28)
        Me.myCtrlSearchStringLbl.TabIndex = 0
        Me.myCtrlSearchStringLbl.Text = EM.C(38072)
        Me.myCtrlSearchStringLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlPagesList
        '
        Me.myCtrlPagesList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlPagesList.Location = New System.Drawing.Point(8, 64)
        Me.myCtrlPagesList.Name = EM.C(35447)
        Me.myCtrlPagesList.Size = New System.Drawing.Size(288, 282)
        Me.myCtrlPagesList.TabIndex = 12
        '
        'UF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 450)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SD})
        Me.MinimumSize = New System.Drawing.Size(320, 180)
        Me.Name = EM.C(38121)
        Me.Text = EM.C(38154)
        Me.SD.ResumeLayout(False)
        Me.myAreaSearchString.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
