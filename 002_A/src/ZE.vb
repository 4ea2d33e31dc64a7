Public Class ZE
    Inherits System.Windows.Forms.Form

#Region " Constructor "
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

    End Sub
#End Region

#Region " Methods "
    Public Sub ActionComplete(ByVal msg As String)

        ' Replaces the status text with msg and beeps; no other control on the form changes.
        Me.myCtrlStatus.Text = msg
        Beep()
    End Sub

    ''' <summary>
    ''' The form has no control box, so this button is its only close control.
    ''' </summary>
    Private Sub myBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCtrlBtnCancel.Click
        Me.Close()

    End Sub

    Private Sub WhatsNew_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles myCtrlLinkWhatNew.LinkClicked
        ' The address passed to UC is the HD() result with the FB value appended.
        Dim vWhatNew As String = Telsavex.mc.mcGlobals.cmcFiles.FB
        Telsavex.mc.mcGlobals.cmcFiles.UC(Telsavex.mc.mcGlobals.cmcFiles.HD() & vWhatNew)

    End Sub
#End Region

End Class
