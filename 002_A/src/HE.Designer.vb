Partial Class HE
    Inherits System.Windows.Forms.Panel

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            'Dispose of the controls created.
            If Controls.Count > 0 Then
                OB()
            End If

            'Dispose of my own stuff.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private components As System.ComponentModel.IContainer

    '************************************************************************************************
    ' InitializeComponent( )
    '************************************************************************************************
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

End Class
