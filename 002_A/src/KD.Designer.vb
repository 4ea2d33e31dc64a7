Partial Class KD
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Me.Controls.Count > 0 Then DestroyCustomStuff()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myLinkLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents myW As AxSHDocVw.AxWebBrowser

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(KD))
        Me.myW = New AxSHDocVw.AxWebBrowser
        Me.myLinkLbl = New System.Windows.Forms.LinkLabel
        CType(Me.myW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'myW
        '
        Me.myW.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myW.Enabled = True
        Me.myW.Location = New System.Drawing.Point(1, 1)
        Me.myW.OcxState = CType(resources.GetObject("myW.OcxState"), System.Windows.Forms.AxHost.State)
        Me.myW.Size = New System.Drawing.Size(148, 148)
        Me.myW.TabIndex = 0
        '
        'myLinkLbl
        '
        Me.myLinkLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myLinkLbl.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myLinkLbl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.myLinkLbl.Location = New System.Drawing.Point(104, 120)
        Me.myLinkLbl.Name = "myLinkLbl"
        Me.myLinkLbl.Size = New System.Drawing.Size(40, 18)
        Me.myLinkLbl.TabIndex = 4
        Me.myLinkLbl.TabStop = True
        Me.myLinkLbl.Text = "more"
        Me.myLinkLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'KD
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myLinkLbl, Me.myW})
        Me.Name = "KD"
        CType(Me.myW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
