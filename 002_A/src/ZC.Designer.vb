Imports System.Windows.Forms
Partial Public Class ZC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents myCtrlButton As System.Windows.Forms.Button

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.myCtrlButton = New System.Windows.Forms.Button
        Me.myCtrlImageList = New ImageList(Me.components)
        Me.SuspendLayout()
        '
        'myCtrlButton
        '
        Me.myCtrlButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlButton.Name = EM.C(11729)
        Me.myCtrlButton.Size = New System.Drawing.Size(150, 150)
        Me.myCtrlButton.TabIndex = 0
        Me.myCtrlButton.Text = EM.C(1639)
        ' 
        ' myCtrlImageList 
        ' 
        Me.myCtrlImageList.ColorDepth = ColorDepth.Depth8Bit
        Me.myCtrlImageList.ImageSize = New Size(16, 16)
        Me.myCtrlImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ZC
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlButton})
        Me.Name = EM.C(11754)

        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents myCtrlImageList As System.Windows.Forms.ImageList

End Class
