Partial Class ZE
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myCtrlBtnCancel As System.Windows.Forms.Button
    Friend WithEvents myCtrlLinkWhatNew As System.Windows.Forms.LinkLabel
    Friend WithEvents myCtrlBtnAction As System.Windows.Forms.Button
    Friend WithEvents myCtrlStatus As System.Windows.Forms.Label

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

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myCtrlBtnCancel = New System.Windows.Forms.Button
        Me.myCtrlLinkWhatNew = New System.Windows.Forms.LinkLabel
        Me.myCtrlBtnAction = New System.Windows.Forms.Button
        Me.myCtrlStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'myCtrlBtnCancel
        '
        Me.myCtrlBtnCancel.Location = New System.Drawing.Point(264, 80)
        Me.myCtrlBtnCancel.Name = "myCtrlBtnCancel"
        Me.myCtrlBtnCancel.TabIndex = 8
        Me.myCtrlBtnCancel.Text = "Cancel"
        '
        'myCtrlLinkWhatNew
        '
        Me.myCtrlLinkWhatNew.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.myCtrlLinkWhatNew.Location = New System.Drawing.Point(23, 80)
        Me.myCtrlLinkWhatNew.Name = "myCtrlLinkWhatNew"
        Me.myCtrlLinkWhatNew.Size = New System.Drawing.Size(80, 23)
        Me.myCtrlLinkWhatNew.TabIndex = 7
        Me.myCtrlLinkWhatNew.TabStop = True
        Me.myCtrlLinkWhatNew.Text = "What's New ?"
        '
        'myCtrlBtnAction
        '
        Me.myCtrlBtnAction.Enabled = False
        Me.myCtrlBtnAction.Location = New System.Drawing.Point(168, 80)
        Me.myCtrlBtnAction.Name = "myCtrlBtnAction"
        Me.myCtrlBtnAction.TabIndex = 6
        Me.myCtrlBtnAction.Text = "mytmpText"
        '
        'myCtrlStatus
        '
        Me.myCtrlStatus.Location = New System.Drawing.Point(15, 15)
        Me.myCtrlStatus.Name = "myCtrlStatus"
        Me.myCtrlStatus.Size = New System.Drawing.Size(321, 48)
        Me.myCtrlStatus.TabIndex = 5
        Me.myCtrlStatus.Text = "Checking the latest versions"
        '
        'ZE
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.myCtrlBtnCancel)
        Me.Controls.Add(Me.myCtrlLinkWhatNew)
        Me.Controls.Add(Me.myCtrlBtnAction)
        Me.Controls.Add(Me.myCtrlStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "ZE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Version Avaiable !"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
