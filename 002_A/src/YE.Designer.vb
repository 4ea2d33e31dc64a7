Partial Class YE
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    Private myCtrlLblText As System.Windows.Forms.Label
    Private myCtrlProgBar As System.Windows.Forms.ProgressBar

#Region " Destructor "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Release the components
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub

#End Region

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myCtrlLblText = New System.Windows.Forms.Label()
        Me.myCtrlProgBar = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'myCtrlLblText
        '
        Me.myCtrlLblText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlLblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.myCtrlLblText.Location = New System.Drawing.Point(9, 10)
        Me.myCtrlLblText.Name = "myCtrlLblText"
        Me.myCtrlLblText.Size = New System.Drawing.Size(179, 34)
        Me.myCtrlLblText.TabIndex = 0
        Me.myCtrlLblText.Text = "Downloading..."
        Me.myCtrlLblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlProgBar
        '
        Me.myCtrlProgBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlProgBar.Location = New System.Drawing.Point(9, 45)
        Me.myCtrlProgBar.Name = "myCtrlProgBar"
        Me.myCtrlProgBar.Size = New System.Drawing.Size(179, 20)
        Me.myCtrlProgBar.TabIndex = 1
        '
        'YE
        '
        Me.Controls.Add(Me.myCtrlProgBar)
        Me.Controls.Add(Me.myCtrlLblText)
        Me.Name = "YE"
        Me.Size = New System.Drawing.Size(201, 78)
        Me.ResumeLayout(False)

    End Sub

End Class
