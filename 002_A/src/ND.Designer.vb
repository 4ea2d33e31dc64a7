Partial Class ND
    Inherits onlyconnect.HtmlEditor

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            DestroyContext()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents myCtrlContextMenu As System.Windows.Forms.ContextMenu

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPlus()
        'Create the context menu.
        Me.myCtrlContextMenu = New System.Windows.Forms.ContextMenu

        'Set all the default attributes for the htmleditor.
        DefaultComposeSettings.BackColor = System.Drawing.Color.Brown
        DefaultComposeSettings.DefaultFont = New System.Drawing.Font(EM.C(6000), 10)
        DefaultComposeSettings.Enabled = False
        DefaultComposeSettings.ForeColor = System.Drawing.Color.Gold
    End Sub

End Class
