Partial Class EE
    Inherits System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            W()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextAlign = System.Drawing.ContentAlignment.MiddleRight

    End Sub

End Class
