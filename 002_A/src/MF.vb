''' <summary>
''' Base form of the program's small dialogs (AF, OF, PE, PF, QF, SF, UF). It is borderless, like
''' FG: QD is the title strip at the top with the caption panel PD, the close button MD and the help
''' button ND; RD is the strip at the bottom with the resize grip OD; SD is the content panel
''' between them, which each dialog's designer fills. A dialog calls GF once its own controls exist:
''' RibbonLook.mcSetup(MF) lays out the strips and buttons and SD is fitted between QD and RD. HF
''' sets the caption. ND's click calls TD, which dialogs with a help topic override. The list
''' helpers LF, [OF], NF and bc set up, fill, select in and resize a one-column page list. Z and AB
''' are the horizontal and vertical gaps the dialogs lay their controls out with.
''' </summary>
Public Class MF
    Inherits System.Windows.Forms.Form

    Friend WithEvents QD As System.Windows.Forms.Panel
    Friend WithEvents RD As System.Windows.Forms.Panel
    Friend WithEvents SD As System.Windows.Forms.Panel
    Friend WithEvents PD As System.Windows.Forms.Panel
    Friend WithEvents MD As LB
    Friend WithEvents ND As LB
    Friend WithEvents OD As LB
    Private WithEvents myCaption As System.Windows.Forms.Label

    ''' <summary>
    ''' Horizontal gap between controls and from the panel edge.
    ''' </summary>
    Protected ReadOnly Z As Integer = 8
    ''' <summary>
    ''' Vertical gap between controls and from the panel edge.
    ''' </summary>
    Protected ReadOnly AB As Integer = 8

    ''' <summary>
    ''' Screen point of the last mouse position while the title strip or the grip is dragged.
    ''' </summary>
    Private myDragStart As Point

    Public Sub New()
        MyBase.New()
        Me.QD = New System.Windows.Forms.Panel
        Me.RD = New System.Windows.Forms.Panel
        Me.SD = New System.Windows.Forms.Panel
        Me.PD = New System.Windows.Forms.Panel
        Me.MD = New LB
        Me.ND = New LB
        Me.OD = New LB
        Me.myCaption = New System.Windows.Forms.Label

        Me.myCaption.Dock = DockStyle.Fill
        Me.myCaption.BackColor = Color.Transparent
        Me.myCaption.ForeColor = KG.TitleNavy
        Me.myCaption.TextAlign = ContentAlignment.MiddleLeft
        Me.PD.BackColor = Color.Transparent
        Me.PD.Controls.Add(Me.myCaption)
        Me.QD.Controls.AddRange(New Control() {Me.MD, Me.ND, Me.PD})
        Me.RD.Controls.Add(Me.OD)
        Me.MD.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.ND.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.OD.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.OD.Cursor = Cursors.SizeNWSE

        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {Me.SD, Me.QD, Me.RD})
    End Sub

    ''' <summary>
    ''' Lays the window out once the dialog's designer has sized it and SD: the strips and buttons
    ''' through RibbonLook.mcSetup, then PD left of the buttons and SD between the strips. A list
    ''' passed in gets the list look the helpers below rely on; Nothing is allowed.
    ''' </summary>
    Protected Sub GF(ByRef aListView As ListView)
        RibbonLook.mcSetup(Me)
        Me.PD.SetBounds(Me.Z, 4, Me.ND.Left - 2 * Me.Z, 0, BoundsSpecified.Location Or BoundsSpecified.Width)
        Me.PD.Anchor = LG.TopLeftRight
        Me.SD.SetBounds(1, Me.QD.Bottom, Me.ClientSize.Width - 2, Me.RD.Top - Me.QD.Bottom)
        Me.SD.Anchor = LG.AllSides
        If aListView IsNot Nothing Then
            aListView.View = View.Details
            aListView.HeaderStyle = ColumnHeaderStyle.None
            aListView.FullRowSelect = True
            aListView.MultiSelect = False
            aListView.HideSelection = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the caption in the title strip and as the window text.
    ''' </summary>
    Protected Sub HF(ByVal aCaption As String)
        Me.Text = aCaption
        Me.myCaption.Text = aCaption
    End Sub

    ''' <summary>
    ''' Gives the list its single column, as wide as the list.
    ''' </summary>
    Protected Sub LF(ByVal aListView As ListView)
        aListView.Columns.Clear()
        aListView.Columns.Add("", aListView.ClientSize.Width, HorizontalAlignment.Left)
    End Sub

    ''' <summary>
    ''' Refills the list with one row per page of the collection, showing the page's title, in the
    ''' collection's order, so a row index is an index into the collection.
    ''' </summary>
    Protected Sub [OF](ByVal aListView As ListView, ByVal aPages As DatasetItemCollection)
        aListView.BeginUpdate()
        aListView.Items.Clear()
        For Each aPage As DatasetItem In aPages
            aListView.Items.Add(aPage.DefinedType())
        Next
        aListView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Selects the row aIndex and scrolls it into view; -1 or an index past the end clears the
    ''' selection.
    ''' </summary>
    Protected Sub NF(ByVal aListView As ListView, ByVal aIndex As Integer)
        aListView.SelectedIndices.Clear()
        If aIndex >= 0 AndAlso aIndex < aListView.Items.Count Then
            aListView.Items(aIndex).Selected = True
            aListView.Items(aIndex).Focused = True
            aListView.EnsureVisible(aIndex)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the column as wide as the list after a resize.
    ''' </summary>
    Protected Sub bc(ByVal aListView As ListView)
        If aListView.Columns.Count > 0 Then aListView.Columns(0).Width = aListView.ClientSize.Width
    End Sub

    ''' <summary>
    ''' Help of the dialog; ND calls it. Dialogs with a help topic override it.
    ''' </summary>
    Protected Overridable Sub TD()
    End Sub

    Private Sub MD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MD.Click
        Me.Close()
    End Sub

    Private Sub ND_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ND.Click
        Me.TD()
    End Sub

    Private Sub Drag_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles QD.MouseDown, PD.MouseDown, myCaption.MouseDown, OD.MouseDown
        myDragStart = Control.MousePosition
    End Sub

    ''' <summary>
    ''' Dragging the title strip moves the window; dragging the grip OD resizes it.
    ''' </summary>
    Private Sub Drag_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles QD.MouseMove, PD.MouseMove, myCaption.MouseMove, OD.MouseMove
        If e.Button <> MouseButtons.Left Then Return
        Dim aNow As Point = Control.MousePosition
        Dim dx As Integer = aNow.X - myDragStart.X
        Dim dy As Integer = aNow.Y - myDragStart.Y
        myDragStart = aNow
        If sender Is Me.OD Then
            Me.Size = New Size(Me.Width + dx, Me.Height + dy)
        Else
            Me.Location = New Point(Me.Left + dx, Me.Top + dy)
        End If
    End Sub

End Class
