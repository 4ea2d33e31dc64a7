Imports Telsavex.mc.mcGlobals.cmcFiles

Partial Class QE

    Private Sub CreateLocalControls()

    End Sub

    ''' <summary>
    ''' OK clicks go to the overridable myBtnClicked, so derived dialogs add OK behaviour by
    ''' overriding it.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        Call myBtnClicked()
    End Sub

    Protected Overridable Sub myBtnClicked()

    End Sub
End Class
