''' <summary>
''' Toggle variant of LB: N holds a second set of four images, indexed by the same KB states, which
''' are drawn while the toggle is MB.C. A left click flips the toggle.
''' </summary>
Public Class NB
Inherits LB

  Public Enum MB As Integer
    A
    C
  End Enum

  Private toggleState As MB
  Protected N() As Image

  Public Sub New()
    MyBase.New()
    ReDim Me.N(3)
    Me.InitializeComponent()
    Me.ResetToggle()
  End Sub

  Public Function CB() As MB
    Return Me.toggleState
  End Function

  Private Sub ResetToggle()

    Me.toggleState = MB.A
    Me.N(0) = Nothing
    Me.N(1) = Nothing
    Me.N(2) = Nothing
    Me.N(3) = Nothing

  End Sub

  Public Overloads Sub V(ByVal state As MB, ByVal normalImage As String, ByVal hoverImage As String, ByVal pressedImage As String, ByVal disabledImage As String, ByVal toggledNormalImage As String, ByVal toggledHoverImage As String, ByVal toggledPressedImage As String, ByVal toggledDisabledImage As String)

    ' The overridden S frees both image sets. LB.V then calls S again and finds every slot already
    ' Nothing.
    Me.S()
    Me.V(normalImage, hoverImage, pressedImage, disabledImage)

    Me.toggleState = state
    Me.N(0) = Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(toggledNormalImage)
    Me.N(1) = Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(toggledHoverImage)
    Me.N(2) = Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(toggledPressedImage)
    Me.N(3) = Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(toggledDisabledImage)

  End Sub


  ''' <summary>
  ''' repaint lets callers skip Invalidate when a repaint follows anyway, as in OnMouseUp.
  ''' </summary>
  Public Sub DB(ByVal repaint As Boolean)

    If Me.toggleState = MB.C Then
      Me.toggleState = MB.A
    Else
      Me.toggleState = MB.C
    End If
    If repaint Then
      Me.Invalidate()
    End If

  End Sub

  Public Sub EB(ByVal state As MB)

    ' Setting the current state again returns early and avoids a needless repaint.
    If state = Me.CB() Then
      Return
    End If
    Me.toggleState = state
    Me.Invalidate()

  End Sub

  Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

    If e.Button = MouseButtons.Left Then
      ' The toggle flips before MyBase.OnMouseUp, which raises MouseUp and so runs LB.O. Its
      ' Invalidate repaints with the new toggle state, which is why DB is called with False.
      Me.DB(False)
    End If
    MyBase.OnMouseUp(e)

  End Sub


#Region "Standard Drawing"

  Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)

    If Me.toggleState = MB.C Then
      Dim state As KB = Me.BB
      ' This mirrors LB.OnPaint using N. The placeholder text appends EM.C(6011) to the name, so
      ' it differs from the one LB draws.
      If Me.N(state) Is Nothing Then
        Using fillBrush As New SolidBrush(Color.Blue), textFont As New Font(EM.C(6000), 10), textBrush As New SolidBrush(Color.Beige)
          e.Graphics.FillRectangle(fillBrush, 0, 0, Me.Width, Me.Height)
          e.Graphics.DrawString(Me.Name + EM.C(6011), textFont, textBrush, 10, 10)
        End Using
      Else
        e.Graphics.DrawImage(Me.N(state), 0, 0)
      End If
    Else
      MyBase.OnPaint(e)
    End If

  End Sub

  ''' <summary>
  ''' Base images are freed first, then the toggled set; NB's Dispose calls this override.
  ''' </summary>
  Protected Overrides Sub S()

    MyBase.S()
    If Me.N(0) IsNot Nothing Then
      Me.N(0).Dispose()
      Me.N(0) = Nothing
    End If
    If Me.N(1) IsNot Nothing Then
      Me.N(1).Dispose()
      Me.N(1) = Nothing
    End If
    If Me.N(2) IsNot Nothing Then
      Me.N(2).Dispose()
      Me.N(2) = Nothing
    End If
    If Me.N(3) IsNot Nothing Then
      Me.N(3).Dispose()
      Me.N(3) = Nothing
    End If
  End Sub


#End Region

End Class
