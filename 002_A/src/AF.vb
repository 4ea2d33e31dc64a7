Public Class AF
    Inherits MF

#Region " Constructor "
    ''' <summary>
    ''' The designer layout has to exist before InitializeControls resizes the message box, so these
    ''' two calls must stay in this order.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.InitializeControls()

    End Sub
#End Region

#Region " Methods "
    Private Sub InitializeControls()
        Me.PD.Anchor = LG.TopLeftRight
        Dim vCurX As Integer
        Dim vCurWidth As Integer
        Dim vWide As Integer
        Dim lvDUMMY As System.Windows.Forms.ListView = Nothing
        Call Me.GF(lvDUMMY)
        vCurWidth = QD.Width
        vWide = 28
        vCurX = vWide \ 2

        ' The margin is split evenly: with QD 300 wide, the box starts at 14 and is 272 wide,
        ' leaving 14 on each side.
        vCurWidth -= vWide

        ' Only X and Width are applied, so the zero Y and height are ignored and the designer's
        ' vertical placement stays.
        Me.myCtrlMsg.SetBounds(vCurX, 0, vCurWidth, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Width)

    End Sub

    Public Sub ShowMessage(ByVal Atitle As String, ByVal AMsg As String)
        Me.ND.Visible = False
        Me.ShowInTaskbar = False
        Me.HF(Atitle)
        Me.myCtrlMsg.Text = AMsg
        ' The designer leaves the box disabled; enabling it together with ReadOnly lets the text
        ' be selected but not edited.
        Me.myCtrlMsg.Enabled = True
        Me.myCtrlMsg.ReadOnly = True
        Beep()
    End Sub

#End Region

End Class
