Partial Class AE
    Inherits System.Windows.Forms.UserControl

    '************************************************************************************************
    'Dispose( ) : Clean up any resources being used.
    '************************************************************************************************
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ClearControls()   'dispose of sub controls.

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Name = "AE"
    End Sub

End Class
