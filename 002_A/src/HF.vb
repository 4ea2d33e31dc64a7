''' <summary>
''' The print dialog of the File menu's two print commands. U sets it up for the chapter (static)
''' or the bookmarked pages; the user picks whether the info rows above and beside the boxes are
''' shown and how the boxes are laid out. O hands the choice to the print job [IF].
''' </summary>
Public Class HF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What the print job is built from: the target, the two info flags, the layout and whether
    ''' the user confirmed the dialog.
    ''' </summary>
    Public Structure PrintChoice
        Public IsStatic As Boolean
        Public ShowTopInfo As Boolean
        Public ShowSideInfo As Boolean
        ''' <summary>
        ''' 1 for pairs of boxes (six to a row), 2 for boxes showing the empty info placeholder,
        ''' 3 for three boxes to a row with their own content.
        ''' </summary>
        Public Layout As Integer
        Public Accepted As Boolean
    End Structure

    Friend WithEvents myChkTopInfo As CheckBox
    Friend WithEvents myChkSideInfo As CheckBox
    Friend WithEvents myOptPairs As RadioButton
    Friend WithEvents myOptEmptyInfo As RadioButton
    Friend WithEvents myOptBoxes As RadioButton
    Friend WithEvents myBtnOK As Button
    Friend WithEvents myBtnCancel As Button

    Private myIsStatic As Boolean

    Public Sub New()
        MyBase.New()
        Me.myChkTopInfo = New CheckBox
        Me.myChkSideInfo = New CheckBox
        Me.myOptPairs = New RadioButton
        Me.myOptEmptyInfo = New RadioButton
        Me.myOptBoxes = New RadioButton
        Me.myBtnOK = New Button
        Me.myBtnCancel = New Button

        Me.myChkTopInfo.SetBounds(12, 12, 200, 20)
        Me.myChkSideInfo.SetBounds(12, 36, 200, 20)
        Me.myOptPairs.SetBounds(12, 68, 200, 20)
        Me.myOptEmptyInfo.SetBounds(12, 92, 200, 20)
        Me.myOptBoxes.SetBounds(12, 116, 200, 20)
        Me.myBtnOK.SetBounds(56, 150, 75, 23)
        Me.myBtnCancel.SetBounds(137, 150, 75, 23)
        Me.myChkTopInfo.Checked = True
        Me.myChkSideInfo.Checked = True
        Me.myOptBoxes.Checked = True
        Me.myBtnOK.DialogResult = DialogResult.OK
        Me.myBtnCancel.DialogResult = DialogResult.Cancel

        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(224, 185)
        Me.AcceptButton = Me.myBtnOK
        Me.CancelButton = Me.myBtnCancel
        Me.Controls.AddRange(New Control() {Me.myChkTopInfo, Me.myChkSideInfo, Me.myOptPairs, _
                                            Me.myOptEmptyInfo, Me.myOptBoxes, Me.myBtnOK, Me.myBtnCancel})
    End Sub

    ''' <summary>
    ''' The choice made in the dialog; Accepted is True only after OK.
    ''' </summary>
    Public ReadOnly Property O() As PrintChoice
        Get
            Dim choice As PrintChoice
            choice.IsStatic = myIsStatic
            choice.ShowTopInfo = myChkTopInfo.Checked
            choice.ShowSideInfo = myChkSideInfo.Checked
            choice.Layout = 3
            If myOptPairs.Checked Then choice.Layout = 1
            If myOptEmptyInfo.Checked Then choice.Layout = 2
            choice.Accepted = (Me.DialogResult = DialogResult.OK)
            Return choice
        End Get
    End Property

    ''' <summary>
    ''' Sets the dialog up for the chapter's pages (True) or the bookmarked pages (False).
    ''' </summary>
    Public Sub U(ByVal targetIsStatic As Boolean)
        myIsStatic = targetIsStatic
    End Sub

End Class
