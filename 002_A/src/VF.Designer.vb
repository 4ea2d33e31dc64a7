Partial Class VF
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Release other managed resources

            mcCloseWindow()
            ' manually dispose components that have been instantiated with new
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents myCtrlTitleLbl As System.Windows.Forms.Label
    Friend WithEvents myCtrlBtnNext As A.LB
    Friend WithEvents myCtrlBtnPrev As A.LB
    Friend WithEvents myCtrlChkIsTimerOn As System.Windows.Forms.CheckBox
    Friend WithEvents myCtrlTimer As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.myCtrlTitleLbl = New System.Windows.Forms.Label
        Me.myCtrlBtnNext = New A.LB
        Me.myCtrlBtnPrev = New A.LB
        Me.myCtrlChkIsTimerOn = New System.Windows.Forms.CheckBox
        Me.myCtrlTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'myCtrlTitleLbl
        '
        Me.myCtrlTitleLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlTitleLbl.Font = New System.Drawing.Font(EM.C(6000), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlTitleLbl.Location = New System.Drawing.Point(10, 0)
        Me.myCtrlTitleLbl.Name = EM.C(34750)
        Me.myCtrlTitleLbl.Size = New System.Drawing.Size(114, 25)
        Me.myCtrlTitleLbl.TabIndex = 0
        Me.myCtrlTitleLbl.Text = EM.C(38336)
        Me.myCtrlTitleLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlBtnNext
        '
        Me.myCtrlBtnNext.Location = New System.Drawing.Point(77, 32)
        Me.myCtrlBtnNext.Name = EM.C(38373)
        Me.myCtrlBtnNext.Size = New System.Drawing.Size(30, 30)
        Me.myCtrlBtnNext.TabIndex = 14
        Me.myCtrlBtnNext.Text = EM.C(38400)
        '
        'myCtrlBtnPrev
        '
        Me.myCtrlBtnPrev.Location = New System.Drawing.Point(20, 32)
        Me.myCtrlBtnPrev.Name = EM.C(38415)
        Me.myCtrlBtnPrev.Size = New System.Drawing.Size(30, 30)
        Me.myCtrlBtnPrev.TabIndex = 13
        Me.myCtrlBtnPrev.Text = EM.C(38400)
        '
        'myCtrlChkIsTimerOn
        '
        Me.myCtrlChkIsTimerOn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlChkIsTimerOn.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.myCtrlChkIsTimerOn.Location = New System.Drawing.Point(117, 5)
        Me.myCtrlChkIsTimerOn.Name = EM.C(38442)
        Me.myCtrlChkIsTimerOn.Size = New System.Drawing.Size(15, 15)
        Me.myCtrlChkIsTimerOn.TabIndex = 15
        '
        'VF
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(cFormWidth, cFormHeight)
        Me.Controls.Add(Me.myCtrlChkIsTimerOn)
        Me.Controls.Add(Me.myCtrlBtnNext)
        Me.Controls.Add(Me.myCtrlBtnPrev)
        Me.Controls.Add(Me.myCtrlTitleLbl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = EM.C(38479)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = EM.C(38500)
        Me.ResumeLayout(False)

    End Sub

End Class
