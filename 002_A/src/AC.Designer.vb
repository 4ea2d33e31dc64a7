Partial Class AC
    Inherits System.Windows.Forms.TreeView

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.ReleaseResources(True)
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents myImageList As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AC))

        Me.myImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.myImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.myImageList.ImageStream = CType(resources.GetObject(EM.C(9992)), System.Windows.Forms.ImageListStreamer)
        Me.myImageList.TransparentColor = System.Drawing.Color.White
    End Sub

End Class
