Imports System.Xml

''' <summary>
''' A user control that builds one row per item node of a definition, either a heading label or
''' an option checkbox, below a fixed top offset. It keeps the two designer drop-downs in place.
''' Callers load it with SB, then pass a handler to VB, WB and XB.
''' </summary>
Public Class ED

#Region " Private Data "

	'Keep these to update the UI.
	Private firstItemTop As Integer = 35
	''' <summary>
	''' Row pitch: each row's top is firstItemTop + index * itemHeight, so index 3 sits at 35 +
	''' 75 = 110. SB raises it to 32 when the definition's no-info layout attribute is set.
	''' </summary>
	Private itemHeight As Integer = 25

	Private controlHeight As Integer = 24	'MUST be a bit less that itemheight else the combobox will go wild
	Private labelLeft As Integer = 0	    'left of item group... so margin for labels
	''' <summary>
	''' Set from Width on every resize. AddHeading and AddOption read it when they create a
	''' control, so existing items keep the width they were created with.
	''' </summary>
	Private columnWidth As Integer   'width of parent(and containing) item. Column width
	Private checkBoxLeft As Integer = 25
	''' <summary>
	''' Width minus 50, so a 150-pixel panel gives 100, which leaves the 25-pixel checkBoxLeft
	''' margin on both sides.
	''' </summary>
	Private checkBoxWidth As Integer
	Private borderWidth As Integer = 1
	Private borderColor As Color = Color.FromArgb(208, 208, 208)
	Private panelColor As Color = Color.FromArgb(22, 34, 56)

	'Internals...
	Private ruleNodes As XmlNodeList
	Private definitionName As String
	Private descriptionNode As XmlNode
	''' <summary>
	''' Read from the definition in SB and handed unchanged to the handler with every option in
	''' VB.
	''' </summary>
	Private definitionFlag As Boolean = False

	'Keep this to get data dialogs.
	Private definitionNode As XmlNode

	'Events that can be raised...
	Public Delegate Sub BD(ByVal Sender As ED)
	''' <summary>
	''' Raised whenever CBoxStyle's selection changes, including when SB sets it from the
	''' definition.
	''' </summary>
	Public Event OB As BD

	Public Delegate Sub CD(ByVal Sender As ED)
	''' <summary>
	''' Raised whenever CBoxColor's selection changes, including when SB sets it from the
	''' definition.
	''' </summary>
	Public Event PB As CD

	Public Delegate Sub DD(ByVal Sender As ED, ByVal item As CheckBox)
	''' <summary>
	''' Raised with the checkbox whose state changed. It is not raised for the initial state set
	''' in AddOption, because the handler is attached after that state is set.
	''' </summary>
	Public Event QB As DD
#End Region

#Region " Public Methods "
	'Return the definition node.
	Public Function IB() As XmlNode
		Return definitionNode
	End Function

	Public Function JB() As String
		Return definitionName
	End Function

	Public Function KB() As XmlNode
		Return descriptionNode
	End Function

	Public Function LB() As OH.MH
		' The selected index is converted to the enum and is -1 when nothing is selected.
		Return Me.CBoxStyle.SelectedIndex
	End Function

	Public Function MB() As OH.NH
		Return Me.CBoxColor.SelectedIndex
	End Function

	Public Function NB() As Boolean
		Return definitionFlag
	End Function

#End Region

#Region " Constructor "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Runs after InitializeComponent, so panelColor replaces the designer's background
		' colour.
		Me.InitData()
	End Sub
#End Region

#Region " Private Methods "

	Private Sub InitData()
		Me.BackColor = Me.panelColor

		ruleNodes = Nothing
		definitionName = ""
		descriptionNode = Nothing

		definitionNode = Nothing
	End Sub

	''' <summary>
	''' Loads a definition: stores it, reads its name, description, both sort orders, rules and
	''' flags, then adds one row per item node. A null definition leaves everything untouched.
	''' Rows are added without removing any earlier ones.
	''' </summary>
	Public Sub SB(ByVal definition As XmlNode)
		If definition Is Nothing Then Return
		definitionNode = definition

		Dim attrs As XmlAttributeCollection = definition.Attributes
		definitionName = OH.FI(attrs, OH.KF, "", False)
		descriptionNode = definition.SelectSingleNode(OH.IB)
		Dim programOrder As OH.MH = OH.KI(attrs, OH.DG, OH.MH.C)
		' Setting SelectedIndex to a different value raises SelectedIndexChanged, so OB and PB
		' can fire while loading.
		Me.CBoxStyle.SelectedIndex = programOrder
		Dim paramOrder As OH.NH
		paramOrder = OH.LI(attrs, OH.KG, OH.NH.A)
		Me.CBoxColor.SelectedIndex = paramOrder

		ruleNodes = definition.SelectNodes(OH.JB)

		definitionFlag = OH.EI(attrs, OH.SG, False)
		Dim noInfoLayout As Boolean = OH.EI(attrs, OH.RG, False)
		' Changed before the loop so every row, headings included, uses the taller spacing;
		' index 3 then sits at 35 + 96 = 131.
		If (noInfoLayout = True) Then
			Me.itemHeight = 32
			Me.controlHeight = 30
		End If

		Dim index As Integer = 0
		For Each itemNode As XmlNode In definition.SelectNodes(OH.KB)
			attrs = itemNode.Attributes
			Dim itemType As String
			itemType = OH.FI(attrs, OH.BC, "", False)
			Select Case itemType
				Case OH.XF
					AddHeading(index, itemNode)
				Case OH.YF
					AddOption(index, itemNode, noInfoLayout)
			End Select
			' Incremented for every item node, even one of an unrecognised type, so such a
			' node leaves an empty row.
			index = index + 1
		Next
	End Sub

	Private Sub AddHeading(ByVal index As Integer, ByVal node As XmlNode)
		Dim attrs As XmlAttributeCollection = node.Attributes
		Dim caption As String = OH.FI(attrs, OH.NG, "", True)

		Dim label As New Label
		label.BackColor = Color.Transparent
		label.Font = New Font(EM.C(6000), 11, FontStyle.Bold)
		label.ForeColor = Color.Yellow
		label.Text = caption
		label.TextAlign = ContentAlignment.BottomCenter
		Dim top As Integer = Me.firstItemTop + (index * Me.itemHeight)
		label.SetBounds(labelLeft, top, columnWidth, controlHeight)
		label.Anchor = LG.LeftRight
		Me.Controls.Add(label)
	End Sub

	Private Sub AddOption(ByVal index As Integer, ByVal node As XmlNode, ByVal compactLayout As Boolean)
		Dim attrs As XmlAttributeCollection = node.Attributes
		Dim caption As String = OH.FI(attrs, OH.NG, "", True)
		Dim isChecked As Boolean = OH.EI(attrs, OH.EF, False)
		caption = caption.Replace(OH.A, EM.C(9740))

		Dim label As New CheckBox
		label.BackColor = Color.Transparent
		If compactLayout = True Then
			label.Font = New Font(EM.C(6000), 9)
			label.TextAlign = ContentAlignment.MiddleLeft
			' In compact layout the box is aligned like the text, both vertically centred on
			' the left.
			label.CheckAlign = label.TextAlign
		Else
			label.Font = New Font(EM.C(6000), 11)
			label.TextAlign = ContentAlignment.TopLeft
		End If
		label.ForeColor = Color.White
		label.Text = caption
		label.CheckState = IIf(isChecked, CheckState.Checked, CheckState.Unchecked)
		' The item node is kept on the checkbox so VB, WB and IsOptionChecked can map each
		' checkbox back to its definition data.
		label.Tag = node

		Dim top As Integer = Me.firstItemTop + (index * Me.itemHeight)
		label.SetBounds(checkBoxLeft, top, checkBoxWidth, controlHeight)
		label.Anchor = LG.LeftRight
		Me.Controls.Add(label)
		AddHandler label.CheckedChanged, AddressOf OnOptionCheckedChanged
	End Sub

	''' <summary>
	''' Reports the panel to a handler. It first sends the header text to SetSource, then calls
	''' ClearDisplay, then ApplyCPK with the description and current parameter order. After that it
	''' makes one ApplyAtomCluster call per checkbox, in Controls order, with its checked state, the
	''' program order and the definition flag. Nothing happens if handler is null.
	''' </summary>
	Public Sub VB(ByVal definition As XmlNode, ByVal handler As HD)
		If handler Is Nothing Then Return

		'don't really need them but may simplify the raised event later.
		Dim paramOrder As OH.NH = Me.CBoxColor.SelectedIndex
		Dim programOrder As OH.MH = Me.CBoxStyle.SelectedIndex
		Dim attrs As XmlAttributeCollection = definition.Attributes
		Dim headerText As String = OH.FI(attrs, OH.QG, "", False)
		Dim desc As XmlNode = definition.SelectSingleNode(OH.IB)
		handler.SetSource(headerText, True)
		handler.ClearDisplay(True, True)
		handler.ApplyCPK(desc, paramOrder)
		Dim ctrl As Control
		For Each ctrl In Me.Controls
			' Labels and combo boxes fall through without a call; only checkboxes reach the
			' handler.
			If TypeOf (ctrl) Is Label Then	'must come first...
			ElseIf TypeOf (ctrl) Is CheckBox Then
				Dim item As CheckBox = CType(ctrl, CheckBox)
				Dim isChecked As Boolean = CheckState.Checked = item.CheckState
				Dim node As XmlNode = CType(item.Tag, XmlNode)
				handler.ApplyAtomCluster(isChecked, node, programOrder, Me.NB())
			ElseIf TypeOf (ctrl) Is ComboBox Then
			End If
		Next
	End Sub

	''' <summary>
	''' Hands the node of every unchecked option to the handler's ResetAtomStyle, one call each, in
	''' Controls order. Checked and indeterminate options are skipped.
	''' </summary>
	Public Sub WB(ByVal handler As HD)
		If handler Is Nothing Then Return
		Dim ctrl As Control
		For Each ctrl In Me.Controls
			If TypeOf (ctrl) Is CheckBox Then
				Dim item As CheckBox = CType(ctrl, CheckBox)
				Dim unchecked As Boolean = CheckState.Unchecked = item.CheckState
				If unchecked Then
					Dim node As XmlNode = CType(item.Tag, XmlNode)
					handler.ResetAtomStyle(node)
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Calls ClearDistances first, then ShowDistance for each rule whose two option keys both belong
	''' to checked checkboxes, and finally clears the selection of the handler's myM. With no rules
	''' loaded, only ClearDistances and the clearing run.
	''' </summary>
	Public Sub XB(ByVal handler As HD)
		If handler Is Nothing Then Return
		handler.ClearDistances()
		Dim firstKey As String
		Dim secondKey As String
		If ruleNodes IsNot Nothing Then
			For Each ruleNode As XmlNode In ruleNodes
				Dim attrs As XmlAttributeCollection = ruleNode.Attributes
				firstKey = OH.FI(attrs, OH.ZF, "", False)
				secondKey = OH.FI(attrs, OH.AG, "", False)
				' And does not short-circuit, so both keys are always looked up.
				Dim bothChecked As Boolean = IsOptionChecked(firstKey) And IsOptionChecked(secondKey)
				If bothChecked Then handler.ShowDistance(attrs, firstKey, secondKey)
			Next
		End If
		handler.myM.UnselectAll()
	End Sub

	''' <summary>
	''' Finds the first checkbox whose node id attribute equals key and returns its checked
	''' state. Returns False when no checkbox matches.
	''' </summary>
	Private Function IsOptionChecked(ByVal key As String) As Boolean
		Dim ctrl As Control
		For Each ctrl In Me.Controls
			If TypeOf (ctrl) Is CheckBox Then
				Dim item As CheckBox = CType(ctrl, CheckBox)

				Dim node As XmlNode = CType(item.Tag, XmlNode)
				Dim attrs As XmlAttributeCollection = node.Attributes
				Dim id As String = OH.FI(attrs, OH.PG, "", False)

				If id = key Then Return item.CheckState = CheckState.Checked
			End If
		Next
		Return False
	End Function

	Private Sub OnOptionCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim item As CheckBox = sender
		RaiseEvent QB(Me, item)
	End Sub

	Private Sub CBoxStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBoxStyle.SelectedIndexChanged
		RaiseEvent OB(Me)
	End Sub

	Private Sub CBoxColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBoxColor.SelectedIndexChanged
		RaiseEvent PB(Me)
	End Sub
#End Region

#Region " Protected Methods "

	'Draw a border around my control.
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)

		Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
		' Only the bottom edge is drawn, one pixel wide in borderColor. The other three edges
		' use style None, so their colour never shows.
		ControlPaint.DrawBorder(e.Graphics, rect, Color.Red, borderWidth, ButtonBorderStyle.None, _
		Color.Red, borderWidth, ButtonBorderStyle.None, _
		Color.Red, borderWidth, ButtonBorderStyle.None, _
		borderColor, borderWidth, ButtonBorderStyle.Solid)
	End Sub

	Private Sub ED_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		columnWidth = Me.Width
		checkBoxWidth = Me.Width - 50
	End Sub

	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		' Invalidating first makes the whole control, including the bottom border at its new
		' position, repaint. The base call then raises Resize, which updates the widths in
		' ED_Resize.
		Me.Invalidate()
		MyBase.OnResize(e)
	End Sub

	Private Sub ClearItems()
		definitionNode = Nothing

		'remove all items.
		Dim ctrl As Control
		Dim index As Integer
		Dim lastIndex = Me.Controls.Count - 1
		' Walks backwards because removing a control shifts the indices of those after it.
		For index = lastIndex To 0 Step -1
			ctrl = Me.Controls.Item(index)
			If TypeOf (ctrl) Is Label Then
				Me.Controls.Remove(ctrl)
				ctrl.Dispose()
				ctrl = Nothing
			ElseIf TypeOf (ctrl) Is CheckBox Then
				Dim item As CheckBox = CType(ctrl, CheckBox)
				' Detached before the checkbox is removed and disposed, so the panel keeps no
				' subscription to it.
				RemoveHandler item.CheckedChanged, AddressOf OnOptionCheckedChanged
				Me.Controls.Remove(item)
				item.Dispose()
				item = Nothing
			ElseIf TypeOf (ctrl) Is ComboBox Then
			Else
				' Any other control type is removed too; combo boxes, matched just above, are
				' the only kind kept.
				Me.Controls.Remove(ctrl)
				ctrl.Dispose()
				ctrl = Nothing
			End If
		Next

		ruleNodes = Nothing
		descriptionNode = Nothing
	End Sub
#End Region
End Class
