Partial Public Class WC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents myCtrl3br As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl6mr As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl9tr As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl1bl As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl4ml As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl7tl As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl2bc As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl5mc As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrl8tc As System.Windows.Forms.RadioButton
    Friend WithEvents myCtrlGroupBox As System.Windows.Forms.GroupBox
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub iInitializeComponent()
        Me.myCtrlGroupBox = New System.Windows.Forms.GroupBox
        Me.myCtrl3br = New System.Windows.Forms.RadioButton
        Me.myCtrl6mr = New System.Windows.Forms.RadioButton
        Me.myCtrl9tr = New System.Windows.Forms.RadioButton
        Me.myCtrl1bl = New System.Windows.Forms.RadioButton
        Me.myCtrl4ml = New System.Windows.Forms.RadioButton
        Me.myCtrl7tl = New System.Windows.Forms.RadioButton
        Me.myCtrl2bc = New System.Windows.Forms.RadioButton
        Me.myCtrl5mc = New System.Windows.Forms.RadioButton
        Me.myCtrl8tc = New System.Windows.Forms.RadioButton
        Me.myCtrlGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'myCtrlGroupBox
        '
        Me.myCtrlGroupBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlGroupBox.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrl3br, Me.myCtrl6mr, Me.myCtrl9tr, Me.myCtrl1bl, Me.myCtrl4ml, Me.myCtrl7tl, Me.myCtrl2bc, Me.myCtrl5mc, Me.myCtrl8tc})
        Me.myCtrlGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlGroupBox.Name = EM.C(11496)
        Me.myCtrlGroupBox.Size = New System.Drawing.Size(140, 100)
        Me.myCtrlGroupBox.TabIndex = 7
        Me.myCtrlGroupBox.TabStop = False
        Me.myCtrlGroupBox.Text = EM.C(203)
        '
        'myCtrl3br
        '
        Me.myCtrl3br.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl3br.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl3br.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl3br.Location = New System.Drawing.Point(88, 72)
        Me.myCtrl3br.Name = EM.C(11525)
        Me.myCtrl3br.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl3br.TabIndex = 8
        Me.myCtrl3br.Text = EM.C(292)
        Me.myCtrl3br.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'myCtrl6mr
        '
        Me.myCtrl6mr.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl6mr.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl6mr.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl6mr.Location = New System.Drawing.Point(88, 48)
        Me.myCtrl6mr.Name = EM.C(11544)
        Me.myCtrl6mr.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl6mr.TabIndex = 7
        Me.myCtrl6mr.Text = EM.C(324)
        Me.myCtrl6mr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'myCtrl9tr
        '
        Me.myCtrl9tr.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl9tr.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl9tr.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl9tr.Location = New System.Drawing.Point(88, 24)
        Me.myCtrl9tr.Name = EM.C(11563)
        Me.myCtrl9tr.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl9tr.TabIndex = 6
        Me.myCtrl9tr.Text = EM.C(356)
        Me.myCtrl9tr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'myCtrl1bl
        '
        Me.myCtrl1bl.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl1bl.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl1bl.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl1bl.Location = New System.Drawing.Point(8, 72)
        Me.myCtrl1bl.Name = EM.C(11582)
        Me.myCtrl1bl.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl1bl.TabIndex = 5
        Me.myCtrl1bl.Text = EM.C(388)
        Me.myCtrl1bl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'myCtrl4ml
        '
        Me.myCtrl4ml.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl4ml.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl4ml.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl4ml.Location = New System.Drawing.Point(8, 48)
        Me.myCtrl4ml.Name = EM.C(11601)
        Me.myCtrl4ml.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl4ml.TabIndex = 4
        Me.myCtrl4ml.Text = EM.C(420)
        '
        'myCtrl7tl
        '
        Me.myCtrl7tl.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl7tl.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl7tl.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl7tl.Location = New System.Drawing.Point(8, 24)
        Me.myCtrl7tl.Name = EM.C(11620)
        Me.myCtrl7tl.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl7tl.TabIndex = 3
        Me.myCtrl7tl.Text = EM.C(452)
        Me.myCtrl7tl.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'myCtrl2bc
        '
        Me.myCtrl2bc.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl2bc.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl2bc.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl2bc.Location = New System.Drawing.Point(48, 72)
        Me.myCtrl2bc.Name = EM.C(11639)
        Me.myCtrl2bc.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl2bc.TabIndex = 2
        Me.myCtrl2bc.Text = EM.C(484)
        Me.myCtrl2bc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'myCtrl5mc
        '
        Me.myCtrl5mc.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl5mc.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl5mc.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl5mc.Location = New System.Drawing.Point(48, 48)
        Me.myCtrl5mc.Name = EM.C(11658)
        Me.myCtrl5mc.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl5mc.TabIndex = 1
        Me.myCtrl5mc.Text = EM.C(516)
        Me.myCtrl5mc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'myCtrl8tc
        '
        Me.myCtrl8tc.Appearance = System.Windows.Forms.Appearance.Button
        Me.myCtrl8tc.BackColor = System.Drawing.Color.Gainsboro
        Me.myCtrl8tc.Font = New System.Drawing.Font(EM.C(226), 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrl8tc.Location = New System.Drawing.Point(48, 24)
        Me.myCtrl8tc.Name = EM.C(11677)
        Me.myCtrl8tc.Size = New System.Drawing.Size(35, 20)
        Me.myCtrl8tc.TabIndex = 0
        Me.myCtrl8tc.Text = EM.C(548)
        Me.myCtrl8tc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WC
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlGroupBox})
        Me.Name = EM.C(11696)
        Me.Size = New System.Drawing.Size(140, 100)
        Me.myCtrlGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
