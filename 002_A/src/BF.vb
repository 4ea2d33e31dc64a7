Option Explicit On 
Option Strict On


''' <summary>
''' Lets the user edit one text frame's settings. putDialogData copies a GF into the check boxes,
''' colour radio buttons and placement combo, and the myBtnClicked override reads them back into a new GF
''' stored in _newTextFrame. Every control change, and every accepted colour pick, sets _isCanceling
''' to True, and isCanceling reports that flag. The two colour buttons open a ColorDialog and keep
''' the chosen colours on myColByText. Initialize runs after InitializeComponent, so the result
''' starts as Nothing and the flag as False.
''' </summary>
Public Class BF

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Initialize()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Get Dialog Data"

    ''' <summary>
    ''' Stays Nothing until myBtnClicked runs. Each call replaces it with a new GF rather than changing the
    ''' object passed to putDialogData.
    ''' </summary>
    Public _newTextFrame As GF
    ''' <summary>
    ''' Starts False in Initialize and is set True by every change handler below. Nothing in this
    ''' class sets it back to False.
    ''' </summary>
    Private _isCanceling As Boolean

    Public Function isCanceling() As Boolean
        Return _isCanceling
    End Function
    Private Sub Initialize()
        _newTextFrame = Nothing
        _isCanceling = False
    End Sub

    ''' <summary>
    ''' Starts from GF's defaults, so if neither colour radio button is checked, ColorByCtrl stays
    ''' TextColor. Needs an item selected in cmbToolTips, as putDialogData leaves it. "Bottom" in
    ''' any case, with surrounding spaces, gives True, and anything else gives False.
    ''' </summary>
    Protected Overrides Sub myBtnClicked()
        '--This function sets the new text frame details with the current
        '  values in the controls.
        Me._newTextFrame = New GF
        _newTextFrame.Visible = CheckBox1.Checked
        _newTextFrame.ShowPageText = Me.myChkShowPageText.Checked
        _newTextFrame.ShowPageTitle = Me.myChkShowPageTitle.Checked
        _newTextFrame.ShowPagePath = Me.myChkShowPagePath.Checked

        If Me.myColByCtrl.Checked Then
            _newTextFrame.ColorByCtrl = GF.EF.ComponentColor
        ElseIf Me.myColByText.Checked Then
            _newTextFrame.ColorByCtrl = GF.EF.TextColor
        End If

        _newTextFrame.SitePagePrintAtBottomOfPage = (Me.cmbToolTips.SelectedItem.ToString.Trim.ToLower = "bottom")
    End Sub

    ''' <summary>
    ''' Setting these controls can raise their change events, which sets _isCanceling to True.
    ''' FindString does a case-insensitive prefix search, so "Bottom" selects index 0 and "Top"
    ''' selects index 1 of the designer's list.
    ''' </summary>
    Public Sub putDialogData(ByVal theNewTextFrame As GF)

        '--This sub sets the controls with data from the text frame object.
        Me.CheckBox1.Checked = theNewTextFrame.Visible
        Me.myChkShowPageText.Checked = theNewTextFrame.ShowPageText
        Me.myChkShowPageTitle.Checked = theNewTextFrame.ShowPageTitle
        Me.myChkShowPagePath.Checked = theNewTextFrame.ShowPagePath


        If theNewTextFrame.ColorByCtrl = GF.EF.ComponentColor Then
            Me.myColByCtrl.Checked = True
            Me.myColByText.Checked = False
        ElseIf theNewTextFrame.ColorByCtrl = GF.EF.TextColor Then
            Me.myColByCtrl.Checked = False
            Me.myColByText.Checked = True
        End If

        Dim theItem As String = CStr(IIf(theNewTextFrame.SitePagePrintAtBottomOfPage, "Bottom", "Top"))
        Dim theIndex As Integer = Me.cmbToolTips.FindString(theItem)
        Me.cmbToolTips.SelectedIndex = theIndex

    End Sub

    ''' <summary>
    ''' One handler serves both colour buttons. The sender decides whether the ForeColor or the
    ''' BackColor of myColByText seeds the dialog and receives the result. Cancelling leaves both
    ''' the colour and _isCanceling unchanged.
    ''' </summary>
    Private Sub btnTextColors_Click(ByVal sender As Object, _
     ByVal e As System.EventArgs) _
     Handles myTextColorsFg.Click, myTextColorsBg.Click


        Dim aColorDialog As ColorDialog = New ColorDialog

        If sender Is Me.myTextColorsFg Then
            aColorDialog.Color = Me.myColByText.ForeColor
        ElseIf sender Is Me.myTextColorsBg Then
            aColorDialog.Color = Me.myColByText.BackColor
        End If

        Dim retValue As DialogResult

        'Show the color dialog to the user

        retValue = aColorDialog.ShowDialog(Me)
        If retValue = DialogResult.OK Then
            Me._isCanceling = True
            If sender Is Me.myTextColorsFg Then
                Me.myColByText.ForeColor = aColorDialog.Color
            ElseIf sender Is Me.myTextColorsBg Then
                Me.myColByText.BackColor = aColorDialog.Color
            End If
        End If


        ' Runs whether the user accepted or cancelled the dialog.
        aColorDialog.Dispose()

    End Sub 'btnTextColors_Click

    ''' <summary>
    ''' This handler and the ones below only record that some control changed; none of them reads
    ''' the new value.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        Me._isCanceling = True

    End Sub 'CheckBox1_CheckedChanged

    Private Sub myColByCtrl_CheckedChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles myColByCtrl.CheckedChanged, myColByText.CheckedChanged

        Me._isCanceling = True

    End Sub 'myColByCtrl_CheckedChanged

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles cmbToolTips.SelectedIndexChanged

        Me._isCanceling = True

    End Sub 'ComboBox1_SelectedIndexChanged

    Private Sub myDebugList_SelectedIndexChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles myDebugList.SelectedIndexChanged

        Me._isCanceling = True

    End Sub 'myDebugList_SelectedIndexChanged

    Private Sub myChkForceClose_CheckedChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles myChkForceClose.CheckedChanged
        Me._isCanceling = True
    End Sub

    Private Sub myChkShowPageTitle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myChkShowPageTitle.CheckedChanged
        Me._isCanceling = True
    End Sub

    Private Sub myChkShowPageText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myChkShowPageText.CheckedChanged
        Me._isCanceling = True
    End Sub

    Private Sub myChkShowPagePath_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myChkShowPagePath.CheckedChanged
        Me._isCanceling = True
    End Sub
#End Region

End Class
