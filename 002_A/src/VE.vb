''' <summary>
''' Asks for the folder the program keeps its dossiers in when the default can't be used
''' (cmcFiles). DF returns the folder picked, or "" when the dialog was cancelled.
''' </summary>
Friend Class VE
    Inherits Form

    Private WithEvents txtFolder As TextBox
    Private WithEvents btnBrowse As Button
    Private WithEvents btnOK As Button
    Private WithEvents btnCancel As Button

    Public Sub New()
        MyBase.New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(460, 80)

        txtFolder = New TextBox()
        txtFolder.SetBounds(10, 12, 350, 22)
        btnBrowse = New Button()
        btnBrowse.SetBounds(370, 10, 80, 25)
        btnBrowse.Text = "..."
        btnOK = New Button()
        btnOK.SetBounds(280, 45, 80, 25)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnCancel = New Button()
        btnCancel.SetBounds(370, 45, 80, 25)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {txtFolder, btnBrowse, btnOK, btnCancel})
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using dialog As New FolderBrowserDialog()
            dialog.SelectedPath = txtFolder.Text
            If dialog.ShowDialog(Me) = DialogResult.OK Then txtFolder.Text = dialog.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' The folder typed or picked when the dialog closed with OK, otherwise "".
    ''' </summary>
    Friend Function DF() As String
        If DialogResult <> DialogResult.OK Then Return String.Empty
        Return txtFolder.Text.Trim()
    End Function

End Class
