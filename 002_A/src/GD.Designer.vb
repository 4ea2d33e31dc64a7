Partial Class GD

    ''' <summary>The the need of free ressources will cal the code to free / dispose a reference in the specified UserControl</summary>
    ''' <param name="disposing">if dispsing = true : we have to desallow the reference of object</param>
    ''' <remarks>This release / free the reference in some object</remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            FreeRessources()
            If (Not (Me.components Is Nothing)) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myLinkLbl = New LinkLabel()
        Me.myMediaMenu = New ContextMenu()
        Me.mniLaunch = New MenuItem()
        Me.mniRename = New MenuItem()
        Me.mniSep01 = New MenuItem()
        Me.mniPositioningEnable = New MenuItem()
        Me.MenuItem1 = New MenuItem()
        Me.mniInfo = New MenuItem()
        Me.SuspendLayout()
        '
        'myLinkLbl
        '
        Me.myLinkLbl.Anchor = (AnchorStyles.Bottom Or AnchorStyles.Right)
        Me.myLinkLbl.Font = New Font(EM.C(6000), 7, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.myLinkLbl.LinkBehavior = LinkBehavior.HoverUnderline
        Me.myLinkLbl.Location = New Point(254, 270)
        Me.myLinkLbl.Name = EM.C(12207)
        Me.myLinkLbl.Size = New Size(40, 18)
        Me.myLinkLbl.TabIndex = 4
        Me.myLinkLbl.TabStop = True
        Me.myLinkLbl.Text = EM.C(12226)
        Me.myLinkLbl.TextAlign = ContentAlignment.MiddleCenter
        '
        'myMediaMenu
        '
        Me.myMediaMenu.MenuItems.AddRange(New MenuItem() {Me.mniLaunch, Me.mniRename, Me.mniSep01, Me.mniPositioningEnable, Me.MenuItem1, Me.mniInfo})
        '
        'mniLaunch
        '
        Me.mniLaunch.Index = 0
        Me.mniLaunch.Text = EM.C(12241)
        '
        'mniRename
        '
        Me.mniRename.Index = 1
        Me.mniRename.Text = EM.C(12282)
        '
        'mniSep01
        '
        Me.mniSep01.Index = 2
        Me.mniSep01.Text = EM.C(705)
        '
        'mniPositioningEnable
        '
        Me.mniPositioningEnable.Index = 3
        Me.mniPositioningEnable.Text = EM.C(12303)
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = EM.C(705)
        '
        'mniInfo
        '
        Me.mniInfo.Index = 5
        Me.mniInfo.Text = EM.C(12340)
        '
        'GD
        '
        Me.Controls.Add(Me.myLinkLbl)
        Me.Name = EM.C(12355)
        Me.Size = New Size(300, 300)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents myLinkLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents myMediaMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mniLaunch As System.Windows.Forms.MenuItem
    Friend WithEvents mniPositioningEnable As System.Windows.Forms.MenuItem
    Friend WithEvents mniSep01 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mniInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mniRename As System.Windows.Forms.MenuItem

End Class
