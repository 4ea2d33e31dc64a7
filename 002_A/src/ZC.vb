Imports System.Windows.Forms
Partial Public Class ZC

    ''' <summary>
    ''' Fixed pixel size of the toggle. The ImageList scales each picture to it, ZC_Resize holds the
    ''' control at it, and AD uses it to centre the button and place its panels below.
    ''' </summary>
    Public Const ImageWidth As Integer = 90
    Public Const ImageHeight As Integer = 34

    ''' <summary>
    ''' Click swaps between these two states; any other value is drawn with the normal image.
    ''' </summary>
    Public Enum XC
        Normal = 0
        MoreInfo = 1
    End Enum

    Private mExpanded As XC

    ''' <summary>
    ''' Raised only by a click, carrying the new state; setting Expanded in code does not raise it.
    ''' </summary>
    Public Event ExpandedChanged(ByVal Sender As Object, ByVal e As XC)

    Public Property Expanded() As XC
        Get
            Return Me.mExpanded
        End Get
        Set(ByVal value As XC)
            Me.mExpanded = value
            Me.InvalidateState()
        End Set
    End Property

    Public Sub New()
        Me.InitializeComponent()
        Me.InitializeMembers()
    End Sub

    ''' <summary>
    ''' LoadImages must run before InvalidateState, because InvalidateState reads the images by
    ''' index.
    ''' </summary>
    Private Sub InitializeMembers()
        Me.LoadImages()
        Me.myCtrlButton.BackColor = KG.HeaderNavy
        Me.BackColor = KG.HeaderNavy
        Me.myCtrlButton.Text = EM.C(12014)


        Me.myCtrlButton.FlatStyle = FlatStyle.Popup
        Me.mExpanded = XC.Normal
        Me.InvalidateState()
    End Sub


    Private Sub LoadImages()


        ' Replaces the designer's 16x16, 8-bit settings so that each image is stored at 90x34 in
        ' 24-bit colour.
        Me.myCtrlImageList.ColorDepth = ColorDepth.Depth24Bit

        Me.myCtrlImageList.ImageSize = New Size(ZC.ImageWidth, ZC.ImageHeight)
        Me.myCtrlImageList.TransparentColor = System.Drawing.Color.Transparent
        ' The order of these three adds fixes the indexes used below: 0 normal, 1 hover, 2
        ' expanded.
        Me.myCtrlImageList.Images.Add(Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(EM.C(11791)))
        Me.myCtrlImageList.Images.Add(Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(EM.C(11838)))
        Me.myCtrlImageList.Images.Add(Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(EM.C(11875)))

    End Sub

    ''' <summary>
    ''' Chooses the resting image for the current state; MouseLeave calls it so that the hover image
    ''' gives way.
    ''' </summary>
    Private Sub InvalidateState()
        If Me.mExpanded = XC.MoreInfo Then
            Me.ShowExpandedImage()
        Else
            Me.ShowNormalImage()
        End If
    End Sub

    Private Sub ShowNormalImage()
        Me.myCtrlButton.BackgroundImage = Me.myCtrlImageList.Images(0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' This is the only place the hand cursor is shown, so it appears only while the pointer is
    ''' over the button.
    ''' </summary>
    Private Sub ShowHoverImage()
        Me.myCtrlButton.BackgroundImage = Me.myCtrlImageList.Images(1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub
    Private Sub ShowExpandedImage()
        Me.myCtrlButton.BackgroundImage = Me.myCtrlImageList.Images(2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Flips the state without calling the setter. Example: a click in Normal stores MoreInfo and
    ''' raises ExpandedChanged with MoreInfo.
    ''' </summary>
    Private Sub myCtrlButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlButton.Click
        If Me.mExpanded = XC.MoreInfo Then
            Me.mExpanded = XC.Normal
        Else
            Me.mExpanded = XC.MoreInfo
        End If
        ' Keeps the hover image because the pointer is still over the button; the state image
        ' appears on MouseLeave.
        Me.ShowHoverImage()
        RaiseEvent ExpandedChanged(Me, Me.mExpanded)

    End Sub

    Private Sub myCtrlButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlButton.MouseEnter
        Me.ShowHoverImage()
    End Sub
    Private Sub myCtrlButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles myCtrlButton.MouseLeave
        Me.InvalidateState()
    End Sub
    ''' <summary>
    ''' Any size change, including SetBounds from a parent, ends at 90x34.
    ''' </summary>
    Private Sub ZC_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Me.Width = ZC.ImageWidth
        Me.Height = ZC.ImageHeight
    End Sub


End Class
