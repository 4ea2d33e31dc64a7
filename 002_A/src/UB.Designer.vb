Partial Class UB
    Inherits System.Windows.Forms.Splitter

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ReleaseResources()
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents U As System.Windows.Forms.Panel
    Friend WithEvents V As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.U = New System.Windows.Forms.Panel()
        Me.V = New System.Windows.Forms.ImageList(Me.components)
        '
        'U
        '
        Me.U.Cursor = System.Windows.Forms.Cursors.Hand
        Me.U.Location = New System.Drawing.Point(17, 17)
        Me.U.Name = EM.C(7153)
        Me.U.TabIndex = 0
        '
        'V
        '
        Me.V.ImageSize = New System.Drawing.Size(UB.ButtonWidth, UB.ButtonHeight)
        Me.V.TransparentColor = System.Drawing.Color.Transparent

    End Sub
End Class
