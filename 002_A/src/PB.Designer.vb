Partial Class PB

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Me.M()
      If Not (Me.components Is Nothing) Then
        Me.components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
  End Sub

End Class
