Partial Class YB
    Inherits Xceed.SmartUI.Controls.MenuBar.SmartMenuBar

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.Me_Disposed()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
