Partial Public Class HD
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Controls.Count > 0 Then
                ReleaseResources()
            End If
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HD))
        Me.myM = New AxmcAXmolWL37Lib.AxmcAXmol
        Me.myLinkLbl = New System.Windows.Forms.LinkLabel
        Me.myMediaMenu = New System.Windows.Forms.ContextMenu
        Me.mniLaunch = New System.Windows.Forms.MenuItem
        Me.mniSep01 = New System.Windows.Forms.MenuItem
        Me.mniPositioningEnable = New System.Windows.Forms.MenuItem
        Me.mniSep02 = New System.Windows.Forms.MenuItem
        Me.mniFit = New System.Windows.Forms.MenuItem
        Me.mniMouse = New System.Windows.Forms.MenuItem
        Me.mniMouse1 = New System.Windows.Forms.MenuItem
        Me.mniMouse2 = New System.Windows.Forms.MenuItem
        Me.mniMouse3 = New System.Windows.Forms.MenuItem
        Me.mniMouse4 = New System.Windows.Forms.MenuItem
        Me.mniMouse5 = New System.Windows.Forms.MenuItem
        Me.mniSpin = New System.Windows.Forms.MenuItem
        Me.mniSep03 = New System.Windows.Forms.MenuItem
        Me.mniInfo = New System.Windows.Forms.MenuItem
        CType(Me.myM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'myM
        '
        Me.myM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.myM.Enabled = True
        Me.myM.Location = New System.Drawing.Point(1, 1)
        Me.myM.Name = "myM"
        Me.myM.OcxState = CType(resources.GetObject("myM.OcxState"), System.Windows.Forms.AxHost.State)
        Me.myM.Size = New System.Drawing.Size(148, 33)
        Me.myM.TabIndex = 0
        '
        'myLinkLbl
        '
        Me.myLinkLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myLinkLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myLinkLbl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.myLinkLbl.Location = New System.Drawing.Point(104, 5)
        Me.myLinkLbl.Name = "myLinkLbl"
        Me.myLinkLbl.Size = New System.Drawing.Size(40, 18)
        Me.myLinkLbl.TabIndex = 3
        Me.myLinkLbl.TabStop = True
        Me.myLinkLbl.Text = "details"
        Me.myLinkLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'myMediaMenu
        '
        Me.myMediaMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniLaunch, Me.mniSep01, Me.mniPositioningEnable, Me.mniSep02, Me.mniFit, Me.mniMouse, Me.mniSpin, Me.mniSep03, Me.mniInfo})
        '
        'mniLaunch
        '
        Me.mniLaunch.Index = 0
        Me.mniLaunch.Text = "Launch"
        '
        'mniSep01
        '
        Me.mniSep01.Index = 1
        Me.mniSep01.Text = "-"
        '
        'mniPositioningEnable
        '
        Me.mniPositioningEnable.Index = 2
        Me.mniPositioningEnable.Text = "Positioning Enable"
        '
        'mniSep02
        '
        Me.mniSep02.Index = 3
        Me.mniSep02.Text = "-"
        '
        'mniFit
        '
        Me.mniFit.Index = 4
        Me.mniFit.Text = "Fit Image to PresentationArea"
        '
        'mniMouse
        '
        Me.mniMouse.Index = 5
        Me.mniMouse.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniMouse1, Me.mniMouse2, Me.mniMouse3, Me.mniMouse4, Me.mniMouse5})
        Me.mniMouse.Text = "Mouse"
        '
        'mniMouse1
        '
        Me.mniMouse1.Index = 0
        Me.mniMouse1.Text = "Undefined"
        '
        'mniMouse2
        '
        Me.mniMouse2.Index = 1
        Me.mniMouse2.Text = "Select"
        '
        'mniMouse3
        '
        Me.mniMouse3.Index = 2
        Me.mniMouse3.Text = "Rotate/scale"
        '
        'mniMouse4
        '
        Me.mniMouse4.Index = 3
        Me.mniMouse4.Text = "Label"
        '
        'mniMouse5
        '
        Me.mniMouse5.Index = 4
        Me.mniMouse5.Text = "ZoomXY"
        '
        'mniSpin
        '
        Me.mniSpin.Index = 6
        Me.mniSpin.Text = "Spin"
        '
        'mniSep03
        '
        Me.mniSep03.Index = 7
        Me.mniSep03.Text = "-"
        '
        'mniInfo
        '
        Me.mniInfo.Index = 8
        Me.mniInfo.Text = "Info..."
        '
        'HD
        '
        Me.Controls.Add(Me.myLinkLbl)
        Me.Controls.Add(Me.myM)
        Me.Name = "HD"
        Me.Size = New System.Drawing.Size(150, 35)
        CType(Me.myM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region " WinForm Generated Code and Methods "
#Region " Control Objects "
#Region " Friend WithEvents myM As AxmcAXmolWL37Lib.AxmcAXmol "
    Friend WithEvents myM As AxmcAXmolWL37Lib.AxmcAXmol
#End Region

#Region " Friend WithEvents myLinkLbl As System.Windows.Forms.LinkLabel "
    Friend WithEvents myLinkLbl As System.Windows.Forms.LinkLabel
#End Region

#Region " Friend WithEvents myMediaMenu As ContextMenu "
    Friend WithEvents myMediaMenu As System.Windows.Forms.ContextMenu
#End Region

#Region " Friend WithEvents mniLaunch As System.Windows.Forms.MenuItem "
    Friend WithEvents mniLaunch As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniFit As System.Windows.Forms.MenuItem "
    Friend WithEvents mniFit As System.Windows.Forms.MenuItem
#End Region


#Region " Friend WithEvents mniMouse As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniMouse1 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse1 As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniMouse2 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse2 As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniMouse3 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse3 As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniMouse4 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse4 As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniMouse5 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniMouse5 As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniSpin As System.Windows.Forms.MenuItem "
    Friend WithEvents mniSpin As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniPositioningEnable As System.Windows.Forms.MenuItem "
    Friend WithEvents mniPositioningEnable As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniSep01 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniSep01 As System.Windows.Forms.MenuItem
#End Region


#Region " Friend WithEvents mniSep02 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniSep02 As System.Windows.Forms.MenuItem
#End Region


#Region " Friend WithEvents mniInfo As System.Windows.Forms.MenuItem "
    Friend WithEvents mniInfo As System.Windows.Forms.MenuItem
#End Region

#Region " Friend WithEvents mniSep03 As System.Windows.Forms.MenuItem "
    Friend WithEvents mniSep03 As System.Windows.Forms.MenuItem
#End Region

#End Region
#End Region

#End Region

End Class
