Option Strict On
Option Explicit On
Imports Telsavex.mc.Res

''' <summary>
''' Image button with a tooltip and only two looks: D(0) when enabled and D(3) when disabled. Slots
''' 1 and 2 are never loaded or drawn.
''' </summary>
Public Class PB
Inherits System.Windows.Forms.Button

  Public Enum OB As Integer
    A
    C
    D
    E
  End Enum

  Private buttonWidth As Integer
  Private buttonHeight As Integer
  Protected D() As Image
  Private WithEvents myCtrlToolTip As System.Windows.Forms.ToolTip

  Public Sub New()
    MyBase.New()
    Me.buttonWidth = 30
    Me.buttonHeight = 30
    ReDim Me.D(3)
    Me.InitializeComponent()
    ' ResetImages creates the tooltip inside components, so InitializeComponent must run first,
    ' and the tooltip is then disposed along with components.
    Me.ResetImages()
  End Sub

  Private Sub ResetImages()

    Me.Text = EM.C(5979)

    Me.D(0) = Nothing
    Me.D(1) = Nothing
    Me.D(2) = Nothing
    Me.D(3) = Nothing

    Me.CreateToolTip()

  End Sub

  Private Sub CreateToolTip()

    Me.myCtrlToolTip = New ToolTip(Me.components)
    Me.myCtrlToolTip.AutoPopDelay = 5000
    ' Delays are in milliseconds: the tip shows 10 ms after hover and hides after 5 s, and
    ' ShowAlways keeps it working while the form is inactive.
    Me.myCtrlToolTip.InitialDelay = 10
    Me.myCtrlToolTip.ReshowDelay = 500
    Me.myCtrlToolTip.ShowAlways = True
    Me.myCtrlToolTip.Active = True
    Me.myCtrlToolTip.SetToolTip(Me, String.Empty)

  End Sub

  Public Sub U(ByVal toolTipText As String)
    Me.myCtrlToolTip.SetToolTip(Me, toolTipText)
  End Sub


  Public Sub O(ByVal normalImage As String, ByVal disabledImage As String, ByVal toolTipText As String)

    ' The old images are freed first. The size then follows the normal image, and PB_Resize pins
    ' it there.
    Me.M()
    Me.D(0) = cmcgRes2.mcGetResourceImage(normalImage)
    Me.D(3) = cmcgRes2.mcGetResourceImage(disabledImage)

    If Me.D(0) IsNot Nothing Then
      Me.buttonWidth = Me.D(0).Width
      Me.buttonHeight = Me.D(0).Height
      Me.SetBounds(0, 0, Me.buttonWidth, Me.buttonHeight, BoundsSpecified.Size)
    End If
    Me.U(toolTipText)

  End Sub

  Private Sub PB_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    Me.Width = Me.buttonWidth
    Me.Height = Me.buttonHeight
  End Sub


#Region "Standard Drawing"

  Protected Function W() As PB.OB

    Dim state As OB = OB.A
    ' Hover and press don't change the look; only Enabled chooses between the two images.
    If Me.Enabled Then
    Else
      state = OB.E
    End If
    Return state

  End Function

  Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)

    Dim state As OB = Me.W

    ' Base OnPaint is skipped, and a missing image shows the blue placeholder with the control's
    ' Name.
    If Me.D(state) Is Nothing Then
      Using fillBrush As New SolidBrush(Color.Blue), textFont As New Font(EM.C(6000), 10), textBrush As New SolidBrush(Color.Beige)
        e.Graphics.FillRectangle(fillBrush, 0, 0, Me.Width, Me.Height)
        e.Graphics.DrawString(Me.Name, textFont, textBrush, 10, 10)
      End Using
    Else
      e.Graphics.DrawImage(Me.D(state), 0, 0)
    End If

  End Sub

  Protected Overridable Sub M()

    If Me.D(0) IsNot Nothing Then
      Me.D(0).Dispose()
      Me.D(0) = Nothing
    End If

    ' Only the two slots this class fills are freed.
    If Me.D(3) IsNot Nothing Then
      Me.D(3).Dispose()
      Me.D(3) = Nothing
    End If
  End Sub


#End Region

End Class
