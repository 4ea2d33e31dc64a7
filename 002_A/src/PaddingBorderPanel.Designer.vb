Partial Class PaddingBorderPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlBorderR As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents myCtrlBorderT As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents myCtrlBorderB As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents myCtrlBorderL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents myCtrlBorderAll As System.Windows.Forms.NumericUpDown

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.myCtrlBorderAll = New System.Windows.Forms.NumericUpDown
        Me.myCtrlBorderR = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.myCtrlBorderT = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.myCtrlBorderB = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.myCtrlBorderL = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.myCtrlBorderAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlBorderAll, Me.myCtrlBorderR, Me.Label5, Me.myCtrlBorderT, Me.Label6, Me.myCtrlBorderB, Me.Label7, Me.myCtrlBorderL, Me.Label8, Me.Label9})
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 140)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Margin size in pixels:"
        '
        'myCtrlBorderAll
        '
        Me.myCtrlBorderAll.Location = New System.Drawing.Point(56, 16)
        Me.myCtrlBorderAll.Name = "myCtrlBorderAll"
        Me.myCtrlBorderAll.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderAll.TabIndex = 9
        Me.myCtrlBorderAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderAll.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'myCtrlBorderR
        '
        Me.myCtrlBorderR.Location = New System.Drawing.Point(112, 88)
        Me.myCtrlBorderR.Name = "myCtrlBorderR"
        Me.myCtrlBorderR.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderR.TabIndex = 7
        Me.myCtrlBorderR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderR.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(96, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "R"
        '
        'myCtrlBorderT
        '
        Me.myCtrlBorderT.Location = New System.Drawing.Point(64, 64)
        Me.myCtrlBorderT.Name = "myCtrlBorderT"
        Me.myCtrlBorderT.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderT.TabIndex = 5
        Me.myCtrlBorderT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderT.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(48, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "T"
        '
        'myCtrlBorderB
        '
        Me.myCtrlBorderB.Location = New System.Drawing.Point(64, 112)
        Me.myCtrlBorderB.Name = "myCtrlBorderB"
        Me.myCtrlBorderB.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderB.TabIndex = 3
        Me.myCtrlBorderB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderB.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(48, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "B"
        '
        'myCtrlBorderL
        '
        Me.myCtrlBorderL.Location = New System.Drawing.Point(32, 88)
        Me.myCtrlBorderL.Name = "myCtrlBorderL"
        Me.myCtrlBorderL.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderL.TabIndex = 1
        Me.myCtrlBorderL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderL.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "L"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "All:"
        '
        'myCtrlPaddingBorderPanel
        '
        Me.AutoScroll = True
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1})
        Me.Name = "myCtrlPaddingBorderPanel"
        Me.Size = New System.Drawing.Size(230, 140)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.myCtrlBorderAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
