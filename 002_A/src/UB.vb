Imports Telsavex.mc.Res


''' <summary>
''' A splitter with a handle button for collapsing / restoring a target control
''' </summary>
''' <remarks></remarks>
Public Class UB

    ''' <summary>
    ''' handle button width
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ButtonWidth As Integer = 10

    ''' <summary>
    ''' handle button height
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ButtonHeight As Integer = 98

    Public Delegate Sub TB(ByVal sender As UB)

    ''' <summary>
    ''' Triggered when the collapse / restore state is toggled.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event W As TB

    ''' <summary>
    ''' Indicates the visibility state
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum SB As Integer

        ''' <summary>
        ''' Indicates the control is visible
        ''' </summary>
        ''' <remarks></remarks>
        A

        ''' <summary>
        ''' Indicates the control is collapsed / not visible
        ''' </summary>
        ''' <remarks></remarks>
        C
    End Enum

    Private splitterLines(1) As PictureBox
    Private mouseOver As Boolean

    Public Sub New()
        Me.InitializeComponent()
        Me.SetUpControls()
    End Sub

    ''' <summary>
    ''' Gets whether the target control is collapsed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Y() As Boolean
        Get
            Return target Is Nothing OrElse Not target.Visible
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the target control is visible.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Z() As Boolean
        Get
            Return (target IsNot Nothing AndAlso target.Visible)
        End Get
    End Property

    Private target As Control

    ''' <summary>
    ''' Gets or sets the control associated with the splitter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AB() As Control
        Get
            Return target
        End Get
        Set(ByVal value As Control)
            target = value
        End Set
    End Property

    Private state As SB

    Private Sub SetUpControls()

        'add child
        Me.LoadButtonImages()
        Me.CreateSplitterLines()

        AddHandler Me.Resize, AddressOf Splitter_Resize
        AddHandler Me.MouseLeave, AddressOf Splitter_MouseLeave
        AddHandler Me.MouseMove, AddressOf Splitter_MouseMove

        Me.Controls.Add(Me.U)

    End Sub

    ''' <summary>
    ''' creates the splitter vertical line
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateSplitterLines()

        'initialize splitter line
        splitterLines(0) = New PictureBox
        splitterLines(1) = New PictureBox

        Me.Controls.Add(splitterLines(0))
        Me.Controls.Add(splitterLines(1))

        'load the splitter line image
        '--
        Dim lineImage As Image = RibbonLook.mcImage(RibbonLook.RibbonImage.Image31)
        splitterLines(0).Image = lineImage
        splitterLines(0).SetBounds(0, 0, lineImage.Width, lineImage.Height)
        splitterLines(0).Anchor = AnchorStyles.Left Or AnchorStyles.Top
        '--
        lineImage = RibbonLook.mcImage(RibbonLook.RibbonImage.Image32)
        splitterLines(1).Image = lineImage
        splitterLines(1).SetBounds(0, Me.Height - lineImage.Height, lineImage.Width, lineImage.Height)
        splitterLines(1).Anchor = AnchorStyles.Right Or AnchorStyles.Bottom

    End Sub

    ''' <summary>
    ''' creates each of the images for the open / close button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadButtonImages()

        With Me.V
            .ColorDepth = ColorDepth.Depth24Bit
            .ImageSize = New System.Drawing.Size(UB.ButtonWidth, UB.ButtonHeight)
            .TransparentColor = Color.Transparent

            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7178)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7249)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7316)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7383)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7440)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7507)))
            .Images.Add(cmcgRes2.mcGetResourceImage(EM.C(7570)))
        End With
    End Sub

    ''' <summary>
    ''' Determines the state from the associated control
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnHandleCreated(ByVal e As EventArgs)

        MyBase.OnHandleCreated(e)

        If Not target Is Nothing Then
            If target.Visible = True Then
                state = SB.A
            Else
                state = SB.C
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repaints the splitter when its enabled state has changed
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        MyBase.Invalidate()
    End Sub

    ''' <summary>
    ''' Disables dragging of the splitter while the mouse is over the button
    ''' or the control is hidden
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not target Is Nothing Then
            If Not mouseOver And target.Visible Then
                MyBase.OnMouseDown(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repaints the splitter if the panel is resized
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Splitter_Resize(ByVal sender As Object, ByVal e As EventArgs)

        Invalidate()

    End Sub

    Private Sub Splitter_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim buttonBounds As Rectangle = Me.U.Bounds
        If buttonBounds.Contains(e.X, e.Y) Then
            If Not mouseOver Then
                Cursor = Cursors.Hand
                mouseOver = True
                Invalidate()
            End If
        Else
            If mouseOver Then
                mouseOver = False
                Invalidate()
            End If
            Cursor = Cursors.Default
            If (Not target Is Nothing) AndAlso target.Visible Then
                Cursor = Cursors.VSplit
            End If
        End If


    End Sub

    Private Sub Splitter_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        mouseOver = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' changes the cursor and repaints the splitter if the mouse
    ''' is over the open / close button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles U.MouseMove
        'if the mouse is over the button
        If mouseOver = False Then
            Cursor = Cursors.Hand
            mouseOver = True
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' doesn't allow the splitter to be constantly in mouse over
    ''' state
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles U.MouseLeave
        mouseOver = False
        Invalidate()
    End Sub


    ''' <summary>
    ''' changes the splitter state if the cursor is
    ''' over the button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles U.Click
        If (target IsNot Nothing) And mouseOver Then
            'open / close the control
            MB()
        End If
    End Sub


    ''' <summary>
    ''' Draws the splitter and open / close button
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        Dim area As Rectangle = Me.ClientRectangle

        If Me.Dock = DockStyle.Left Then
            Me.U.SetBounds(area.X, area.Y + (area.Height - UB.ButtonHeight) \ 2, UB.ButtonWidth, UB.ButtonHeight)
            Me.Width = UB.ButtonWidth

            Me.UpdateButtonImage()

        Else
            Throw New Exception(EM.C(7633))

        End If
    End Sub

    ''' <summary>
    ''' Configures the open / close button image
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateButtonImage()
        Static shownImage As Integer = -1

        If Enabled Then

            If Not target Is Nothing Then
                If target.Visible Then
                    If mouseOver Then
                        If shownImage <> 1 Then
                            Me.ShowButtonImage(1)
                            shownImage = 1
                        End If
                    Else
                        If shownImage <> 0 Then
                            Me.ShowButtonImage(0)
                            shownImage = 0
                        End If
                    End If
                Else
                    If mouseOver Then
                        If shownImage <> 5 Then
                            Me.ShowButtonImage(5)
                            shownImage = 5
                        End If
                    Else
                        If shownImage <> 4 Then
                            Me.ShowButtonImage(4)
                            shownImage = 4
                        End If
                    End If
                End If
            End If
        Else
            If shownImage <> 3 Then
                Me.ShowButtonImage(3)     'disabled
                shownImage = 3
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the given button image and disposes the one it replaces
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowButtonImage(ByVal index As Integer)
        Dim oldImage As Image = Me.U.BackgroundImage
        Me.U.BackgroundImage = Me.V.Images(index)
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the splitter state
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MB()

        If target.Visible Then
            state = SB.C
            target.Visible = False
        Else
            state = SB.A
            target.Visible = True
        End If

        MyBase.Invalidate()

        RaiseEvent W(Me)

    End Sub

    ''' <summary>
    ''' Sets the splitter state and enabled state
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NB(ByVal visible As Boolean, ByVal enabled As Boolean)
        If visible Then
            state = SB.A
        Else
            state = SB.C
        End If
        target.Visible = visible
        MyBase.Enabled = enabled
        MyBase.Invalidate()
    End Sub


    ''' <summary>
    ''' disposes of the various images
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReleaseResources()

        If MyBase.BackgroundImage IsNot Nothing Then
            MyBase.BackgroundImage.Dispose()
        End If
        MyBase.BackgroundImage = Nothing
        RemoveHandler Me.Resize, AddressOf Splitter_Resize
        RemoveHandler Me.MouseLeave, AddressOf Splitter_MouseLeave
        RemoveHandler Me.MouseMove, AddressOf Splitter_MouseMove

        Dim index As Integer
        For index = 0 To 1
            Me.Controls.Remove(splitterLines(index))
            splitterLines(index).Dispose()
            splitterLines(index) = Nothing
        Next
    End Sub
End Class
