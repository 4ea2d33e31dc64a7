Partial Class ED
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			'Clear up the UI.
			Me.ClearItems()
			If Not (components Is Nothing) Then components.Dispose()
		End If

		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents CBoxColor As System.Windows.Forms.ComboBox
	Friend WithEvents CBoxStyle As System.Windows.Forms.ComboBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.CBoxColor = New System.Windows.Forms.ComboBox()
		Me.CBoxStyle = New System.Windows.Forms.ComboBox()
		Me.SuspendLayout()
		'
		'CBoxColor
		'
		Me.CBoxColor.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.CBoxColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBoxColor.Font = New System.Drawing.Font(EM.C(6000), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBoxColor.Items.AddRange(New Object() {EM.C(11979), EM.C(12014)})
		Me.CBoxColor.Location = New System.Drawing.Point(15, 368)
		Me.CBoxColor.Name = EM.C(12041)
		Me.CBoxColor.Size = New System.Drawing.Size(121, 22)
		Me.CBoxColor.TabIndex = 25
		'
		'CBoxStyle
		'
		Me.CBoxStyle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.CBoxStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBoxStyle.Font = New System.Drawing.Font(EM.C(6000), 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CBoxStyle.Items.AddRange(New Object() {EM.C(12060), EM.C(12069), EM.C(12080), EM.C(12109), EM.C(12152)})
		Me.CBoxStyle.Location = New System.Drawing.Point(15, 400)
		Me.CBoxStyle.Name = EM.C(12159)
		Me.CBoxStyle.Size = New System.Drawing.Size(121, 22)
		Me.CBoxStyle.TabIndex = 24
		'
		'ED
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CBoxColor, Me.CBoxStyle})
		Me.Name = EM.C(12178)
		Me.Size = New System.Drawing.Size(150, 450)
		Me.ResumeLayout(False)

	End Sub

End Class
