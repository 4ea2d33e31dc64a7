Imports Telsavex.mc.Res

Public Class VF

#Region "consts"
    ''' <summary>
    ''' These constants set the client size in the designer. They also place the form relative to
    ''' the main frame.
    ''' </summary>
    Private Const cFormWidth As Integer = 139
    Private Const cFormHeight As Integer = 75
#End Region

#Region "variables"
    ''' <summary>
    ''' myMoveRect is the rectangle the title-drag frame is drawn with. On MouseUp it also gives the
    ''' form's new top-left corner.
    ''' </summary>
    Private myIsMoving As Boolean
    Private myMoveRect As Rectangle
    Private myMoveStartPoint As System.Drawing.Point
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mcInitSelfAppearance()
        ' Mouse move and mouse down on the title label go to NB and LB. The MouseUp handler
        ' further down ends the move.
        AddHandler myCtrlTitleLbl.MouseMove, AddressOf NB
        AddHandler myCtrlTitleLbl.MouseDown, AddressOf LB
    End Sub

#End Region

#Region "methods"
    Private Sub mcInitSelfAppearance()
        BackgroundImage = cmcgRes2.mcGetResourceImage(EM.C(38519))
        myCtrlTitleLbl.BackgroundImage = cmcgRes2.mcGetResourceImage(EM.C(38550))
        ' assign tooltips
        myCtrlBtnPrev.V(EM.C(38593), EM.C(38642), EM.C(38687), EM.C(38732))
        myCtrlBtnNext.V(EM.C(38785), EM.C(38834), EM.C(38879), EM.C(38924))

        Dim aHeight As Integer
        Dim aWidth As Integer
        With FG.A
            ' Manual overrides the designer's CenterParent, so the Location set below is used. For
            ' example, with Right = 1000, X = 1000 - 139 - 20 = 841. With Bottom = 800 and
            ' CE.Height = 25, Y = 800 - 25 - 75 - 40 = 660.
            StartPosition = FormStartPosition.Manual
            aWidth = 20
            aHeight = 40
            Dim aPoint As Point = Nothing
            aPoint.X = .Right - cFormWidth - aWidth
            aPoint.Y = .Bottom - .myAreaToolBar.Height - cFormHeight - aHeight
            Location = aPoint
            TopMost = True
            KeyPreview = True
        End With
        ' The check box starts hidden. Its CheckedChanged handler is the only code here that
        ' starts the timer.
        myCtrlChkIsTimerOn.Visible = False
    End Sub

    ''' <summary>
    ''' The buttons and timer check box are enabled only while FG.A.TE() returns False.
    ''' </summary>
    Public Sub DB()
        Dim aMainFrame As FG = FG.A
        Dim aEnabled As Boolean = Not aMainFrame.TE()
        myCtrlChkIsTimerOn.Enabled = aEnabled
        myCtrlBtnPrev.Enabled = aEnabled
        myCtrlBtnNext.Enabled = aEnabled
    End Sub

    Public Sub EB(ByVal aHelpText As String)
        ' one row for helptext up to 14 chars
        If aHelpText.Length > 14 Then
            aHelpText = aHelpText.Substring(0, 14) + EM.C(7146)
        End If
        myCtrlTitleLbl.Text = aHelpText
    End Sub

    Private Sub myCtrlBtnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlBtnPrev.Click
        GB()
    End Sub

    ''' <summary>
    ''' The button, the keys and the timer all step through GB and IB, so every path reaches
    ''' FG.A.GB.
    ''' </summary>
    Public Sub GB()
        Dim aMainFrame As FG = FG.A
        aMainFrame.GB.W()
    End Sub

    Private Sub myCtrlBtnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlBtnNext.Click
        IB()
    End Sub

    Public Sub IB()
        Dim aMainFrame As FG = FG.A
        aMainFrame.GB.Y()
    End Sub
    ' Here we capture our button input
    Protected Overrides Function ProcessDialogKey( _
        ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' move to next/prev page on right/left/space

        Select Case keyData
            ' keyData includes modifier keys, so Shift+Left or Ctrl+Space do not match these cases
            ' and go to the base handler. Returning True marks the key as handled.
            Case Keys.Left
                GB()
                Return True
            Case Keys.Right
                IB()
                Return True
            Case Keys.Space
                IB()
                Return True
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    Private Sub myCtrlChkIsTimerOn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlChkIsTimerOn.CheckedChanged
        If myCtrlChkIsTimerOn.Checked Then
            myCtrlTimer.Start()
        Else
            myCtrlTimer.Stop()
        End If
    End Sub

    Private Sub myCtrlTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlTimer.Tick
        ' avoid simultaneous Timer events
        Static sInTick As Boolean
        If sInTick Then Exit Sub
        sInTick = True
        IB()
        sInTick = False
    End Sub

    ''' <summary>
    ''' Starts a title drag at the form's bounds and draws the first outline.
    ''' </summary>
    Private Sub LB(ByVal sender As Object, ByVal e As MouseEventArgs)
        myIsMoving = True
        myMoveStartPoint = New System.Drawing.Point(e.X, e.Y)
        myMoveRect = Bounds
        ControlPaint.DrawReversibleFrame(myMoveRect, BackColor, FrameStyle.Thick)
    End Sub

    ''' <summary>
    ''' Erases the last outline and draws it again at the cursor's offset from the press point.
    ''' </summary>
    Private Sub NB(ByVal sender As Object, ByVal e As MouseEventArgs)
        If myIsMoving Then
            ControlPaint.DrawReversibleFrame(myMoveRect, BackColor, FrameStyle.Thick)
            myMoveRect = New Rectangle((e.X - myMoveStartPoint.X) + Left, (e.Y - myMoveStartPoint.Y) + Top, Width, Height)
            ControlPaint.DrawReversibleFrame(myMoveRect, BackColor, FrameStyle.Thick)
        End If
    End Sub

    Private Sub myCtrlTitleLbl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles myCtrlTitleLbl.MouseUp
        myIsMoving = False
        ' Drawing the same reversible frame again reverses one drawn earlier at myMoveRect. The
        ' form then moves to that rectangle's top-left corner.
        ControlPaint.DrawReversibleFrame(myMoveRect, BackColor, FrameStyle.Thick)
        SetDesktopLocation(myMoveRect.Left, myMoveRect.Top)
    End Sub

    ' Release all other variables in finalize method, but don't reference
    ' other class-variables (because finalizer is automatically called)
    Private Sub mcCloseWindow()
        ' Runs from Dispose(True). It disposes the two images loaded in mcInitSelfAppearance and
        ' stops the timer, so no tick can reach IB after disposal.
        BackgroundImage.Dispose()
        BackgroundImage = Nothing
        myCtrlTitleLbl.BackgroundImage.Dispose()
        myCtrlTitleLbl.BackgroundImage = Nothing

        If myCtrlTimer IsNot Nothing Then
            myCtrlTimer.Stop()
            myCtrlTimer.Enabled = False
        End If
    End Sub

#End Region

End Class
