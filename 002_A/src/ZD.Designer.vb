Partial Class ZD

    Private components As System.ComponentModel.IContainer

    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then

            Me.KC()

            'release managed resources
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    End Sub

End Class
