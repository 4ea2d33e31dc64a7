<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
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
        Me.GroupBox5.Name = EM.C(831)
        Me.GroupBox5.Size = New System.Drawing.Size(230, 65)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = EM.C(850)
        '
        'myCtrlChkFull
        '
        Me.myCtrlChkFull.Location = New System.Drawing.Point(8, 24)
        Me.myCtrlChkFull.Name = EM.C(887)
        Me.myCtrlChkFull.Size = New System.Drawing.Size(48, 24)
        Me.myCtrlChkFull.TabIndex = 8
        Me.myCtrlChkFull.Text = EM.C(914)
        '
        'myCtrlAreaH
        '
        Me.myCtrlAreaH.Location = New System.Drawing.Point(168, 40)
        Me.myCtrlAreaH.Name = EM.C(923)
        Me.myCtrlAreaH.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaH.TabIndex = 7
        Me.myCtrlAreaH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaH.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(152, 40)
        Me.Label3.Name = EM.C(946)
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = EM.C(959)
        '
        'myCtrlAreaW
        '
        Me.myCtrlAreaW.Location = New System.Drawing.Point(168, 16)
        Me.myCtrlAreaW.Name = EM.C(964)
        Me.myCtrlAreaW.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaW.TabIndex = 5
        Me.myCtrlAreaW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaW.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(152, 16)
        Me.Label4.Name = EM.C(987)
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = EM.C(1000)
        '
        'myCtrlAreaY
        '
        Me.myCtrlAreaY.Location = New System.Drawing.Point(88, 40)
        Me.myCtrlAreaY.Name = EM.C(1005)
        Me.myCtrlAreaY.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaY.TabIndex = 3
        Me.myCtrlAreaY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaY.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 40)
        Me.Label2.Name = EM.C(1028)
        Me.Label2.Size = New System.Drawing.Size(16, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = EM.C(1041)
        '
        'myCtrlAreaX
        '
        Me.myCtrlAreaX.Location = New System.Drawing.Point(88, 16)
        Me.myCtrlAreaX.Name = EM.C(1046)
        Me.myCtrlAreaX.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAreaX.TabIndex = 1
        Me.myCtrlAreaX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAreaX.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 16)
        Me.Label1.Name = EM.C(1069)
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = EM.C(1082)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlBorderAll, Me.myCtrlBorderR, Me.Label5, Me.myCtrlBorderT, Me.Label6, Me.myCtrlBorderB, Me.Label7, Me.myCtrlBorderL, Me.Label8, Me.Label9})
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 130)
        Me.GroupBox1.Name = EM.C(1087)
        Me.GroupBox1.Size = New System.Drawing.Size(230, 140)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = EM.C(1106)
        '
        'myCtrlBorderAll
        '
        Me.myCtrlBorderAll.Location = New System.Drawing.Point(56, 16)
        Me.myCtrlBorderAll.Name = EM.C(1141)
        Me.myCtrlBorderAll.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderAll.TabIndex = 9
        Me.myCtrlBorderAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderAll.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'myCtrlBorderR
        '
        Me.myCtrlBorderR.Location = New System.Drawing.Point(112, 88)
        Me.myCtrlBorderR.Name = EM.C(1172)
        Me.myCtrlBorderR.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderR.TabIndex = 7
        Me.myCtrlBorderR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderR.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(96, 88)
        Me.Label5.Name = EM.C(1199)
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = EM.C(1212)
        '
        'myCtrlBorderT
        '
        Me.myCtrlBorderT.Location = New System.Drawing.Point(64, 64)
        Me.myCtrlBorderT.Name = EM.C(1217)
        Me.myCtrlBorderT.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderT.TabIndex = 5
        Me.myCtrlBorderT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderT.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(48, 64)
        Me.Label6.Name = EM.C(1244)
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = EM.C(1257)
        '
        'myCtrlBorderB
        '
        Me.myCtrlBorderB.Location = New System.Drawing.Point(64, 112)
        Me.myCtrlBorderB.Name = EM.C(1262)
        Me.myCtrlBorderB.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderB.TabIndex = 3
        Me.myCtrlBorderB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderB.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(48, 112)
        Me.Label7.Name = EM.C(1289)
        Me.Label7.Size = New System.Drawing.Size(16, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = EM.C(1302)
        '
        'myCtrlBorderL
        '
        Me.myCtrlBorderL.Location = New System.Drawing.Point(32, 88)
        Me.myCtrlBorderL.Name = EM.C(1307)
        Me.myCtrlBorderL.Size = New System.Drawing.Size(45, 20)
        Me.myCtrlBorderL.TabIndex = 1
        Me.myCtrlBorderL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlBorderL.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 88)
        Me.Label8.Name = EM.C(1334)
        Me.Label8.Size = New System.Drawing.Size(16, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = EM.C(1347)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 16)
        Me.Label9.Name = EM.C(1352)
        Me.Label9.Size = New System.Drawing.Size(24, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = EM.C(1365)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlAwPosH, Me.Label10, Me.myCtrlAwPosW, Me.Label11, Me.myCtrlAwPosY, Me.Label12, Me.myCtrlAwPosX, Me.Label13})
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(0, 65)
        Me.GroupBox2.Name = EM.C(1374)
        Me.GroupBox2.Size = New System.Drawing.Size(230, 65)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = EM.C(1393)
        '
        'myCtrlAwPosH
        '
        Me.myCtrlAwPosH.Location = New System.Drawing.Point(168, 40)
        Me.myCtrlAwPosH.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosH.Name = EM.C(1440)
        Me.myCtrlAwPosH.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosH.TabIndex = 7
        Me.myCtrlAwPosH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosH.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(152, 40)
        Me.Label10.Name = EM.C(1465)
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = EM.C(959)
        '
        'myCtrlAwPosW
        '
        Me.myCtrlAwPosW.Location = New System.Drawing.Point(168, 16)
        Me.myCtrlAwPosW.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosW.Name = EM.C(1480)
        Me.myCtrlAwPosW.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosW.TabIndex = 5
        Me.myCtrlAwPosW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosW.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(152, 16)
        Me.Label11.Name = EM.C(1505)
        Me.Label11.Size = New System.Drawing.Size(16, 16)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = EM.C(1000)
        '
        'myCtrlAwPosY
        '
        Me.myCtrlAwPosY.Location = New System.Drawing.Point(88, 40)
        Me.myCtrlAwPosY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosY.Name = EM.C(1520)
        Me.myCtrlAwPosY.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosY.TabIndex = 3
        Me.myCtrlAwPosY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosY.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(72, 40)
        Me.Label12.Name = EM.C(1545)
        Me.Label12.Size = New System.Drawing.Size(16, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = EM.C(1041)
        '
        'myCtrlAwPosX
        '
        Me.myCtrlAwPosX.Location = New System.Drawing.Point(88, 16)
        Me.myCtrlAwPosX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.myCtrlAwPosX.Name = EM.C(1560)
        Me.myCtrlAwPosX.Size = New System.Drawing.Size(46, 20)
        Me.myCtrlAwPosX.TabIndex = 1
        Me.myCtrlAwPosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.myCtrlAwPosX.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font(EM.C(226), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 16)
        Me.Label13.Name = EM.C(1585)
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = EM.C(1082)
        '
        'S
        '
        Me.AutoScroll = True
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.GroupBox1, Me.GroupBox5})
        Me.Name = EM.C(1600)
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
