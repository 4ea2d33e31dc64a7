Partial Class Z
    Inherits System.Windows.Forms.UserControl

    'Z overrides dispose to clean up the component list.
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
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    Friend WithEvents myCtrlChkFull As System.Windows.Forms.CheckBox
    Friend WithEvents myCtrlAreaH As System.Windows.Forms.NumericUpDown
    Friend WithEvents myCtrlAreaW As System.Windows.Forms.NumericUpDown
    Friend WithEvents myCtrlAreaY As System.Windows.Forms.NumericUpDown
    Friend WithEvents myCtrlAreaX As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlAwPosH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents myCtrlAwPosW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents myCtrlAwPosY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents myCtrlAwPosX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.myCtrlChkFull = New System.Windows.Forms.CheckBox
        Me.myCtrlAreaH = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.myCtrlAreaW = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.myCtrlAreaY = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.myCtrlAreaX = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.myCtrlAwPosH = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.myCtrlAwPosW = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.myCtrlAwPosY = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.myCtrlAwPosX = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox5.SuspendLayout()
        CType(Me.myCtrlAreaH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAreaW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAreaY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAreaX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.myCtrlBorderAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlBorderL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.myCtrlAwPosH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAwPosW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAwPosY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myCtrlAwPosX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlChkFull, Me.myCtrlAreaH, Me.Label3, Me.myCtrlAreaW, Me.Label4, Me.myCtrlAreaY, Me.Label2, Me.myCtrlAreaX, Me.Label1})
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(230, 65)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Controller Area"
        '
        'myCtrlChkFull
        '
        Me.myCtrlChkFull.Location = New System.Drawing.Point(8, 24)
        Me.myCtrlChkFull.Name = "myCtrlChkFull"
        Me.myCtrlChkFull.Size = New System.Drawing.Size(48, 24)
        Me.myCtrlChkFull.TabIndex = 8
        Me.myCtrlChkFull.Text = "Full"
        '
        'myCtrlAreaH
        '
        Me.myCtrlAreaH.Location = New System.Drawing.Point(168, 40)
        Me.myCtrlAreaH.Name = "myCtrlAreaH"
        Me.myCtrlAreaH.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaH.TabIndex = 7
        Me.myCtrlAreaH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaH.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(152, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "H"
        '
        'myCtrlAreaW
        '
        Me.myCtrlAreaW.Location = New System.Drawing.Point(168, 16)
        Me.myCtrlAreaW.Name = "myCtrlAreaW"
        Me.myCtrlAreaW.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaW.TabIndex = 5
        Me.myCtrlAreaW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaW.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(152, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "W"
        '
        'myCtrlAreaY
        '
        Me.myCtrlAreaY.Location = New System.Drawing.Point(88, 40)
        Me.myCtrlAreaY.Name = "myCtrlAreaY"
        Me.myCtrlAreaY.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaY.TabIndex = 3
        Me.myCtrlAreaY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaY.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Y"
        '
        'myCtrlAreaX
        '
        Me.myCtrlAreaX.Location = New System.Drawing.Point(88, 16)
        Me.myCtrlAreaX.Name = "myCtrlAreaX"
        Me.myCtrlAreaX.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaX.TabIndex = 1
        Me.myCtrlAreaX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaX.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlBorderAll, Me.myCtrlBorderR, Me.Label5, Me.myCtrlBorderT, Me.Label6, Me.myCtrlBorderB, Me.Label7, Me.myCtrlBorderL, Me.Label8, Me.Label9})
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 130)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 140)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Border"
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
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "L"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "All"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlAwPosH, Me.Label10, Me.myCtrlAwPosW, Me.Label11, Me.myCtrlAwPosY, Me.Label12, Me.myCtrlAwPosX, Me.Label13})
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(0, 65)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 65)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Artwork Area"
        '
        'myCtrlAwPosH
        '
        Me.myCtrlAwPosH.Location = New System.Drawing.Point(168, 40)
        Me.myCtrlAwPosH.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosH.Name = "myCtrlAwPosH"
        Me.myCtrlAwPosH.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosH.TabIndex = 7
        Me.myCtrlAwPosH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosH.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(152, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "H"
        '
        'myCtrlAwPosW
        '
        Me.myCtrlAwPosW.Location = New System.Drawing.Point(168, 16)
        Me.myCtrlAwPosW.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosW.Name = "myCtrlAwPosW"
        Me.myCtrlAwPosW.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosW.TabIndex = 5
        Me.myCtrlAwPosW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosW.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(152, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 16)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "W"
        '
        'myCtrlAwPosY
        '
        Me.myCtrlAwPosY.Location = New System.Drawing.Point(88, 40)
        Me.myCtrlAwPosY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosY.Name = "myCtrlAwPosY"
        Me.myCtrlAwPosY.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosY.TabIndex = 3
        Me.myCtrlAwPosY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosY.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(72, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Y"
        '
        'myCtrlAwPosX
        '
        Me.myCtrlAwPosX.Location = New System.Drawing.Point(88, 16)
        Me.myCtrlAwPosX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosX.Name = "myCtrlAwPosX"
        Me.myCtrlAwPosX.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosX.TabIndex = 1
        Me.myCtrlAwPosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosX.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "X"
        '
        'Z
        '
        Me.AutoScroll = True
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.GroupBox1, Me.GroupBox5})
        Me.Name = "Z"
        Me.Size = New System.Drawing.Size(230, 270)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.myCtrlAreaH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAreaW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAreaY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAreaX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.myCtrlBorderAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlBorderL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.myCtrlAwPosH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAwPosW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAwPosY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myCtrlAwPosX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
