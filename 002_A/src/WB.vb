Public Class WB
  ''' <summary>
  ''' Fixed height in pixels. The resize handler forces the control back to this value, and both
  ''' picture boxes use it as their height.
  ''' </summary>
  Private mHeight As Integer = 21 ' Hard coded height
  Public Event Y As VB

  Public Delegate Sub VB(ByVal strSearchString As String)

  ''' <summary>
  ''' Returns the text with surrounding whitespace removed, whereas the event Y carries the text
  ''' untrimmed.
  ''' </summary>
  Public Function Z() As String
    Return Me.myTextBox.Text.Trim
  End Function

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' Init must run after InitializeComponent, because it repositions and restyles the child
    ' controls that InitializeComponent creates.
    Init()
  End Sub

  Private Sub Init()
    Dim strTmp As String

    ' Set background
    RibbonLook.mcAssignImage(Me, RibbonLook.RibbonImage.Image50)

    myButton.V(EM.C(7895) _
                      , EM.C(7960) _
                      , EM.C(8021) _
                      , EM.C(8082) _
                      )

    RibbonLook.mcAssignImage(Me.myPicLabel, RibbonLook.RibbonImage.Image52)
    ' Requires the preceding RibbonLook.mcAssignImage call to have left a background image, since its width sets the
    ' picture's width.
    myPicLabel.SetBounds(0, 0, myPicLabel.BackgroundImage.Width, mHeight)

    RibbonLook.mcAssignImage(Me.myPicLeft, RibbonLook.RibbonImage.Image54)
    ' Placed right after myPicLabel, so the text box below starts where this picture ends.
    myPicLeft.SetBounds(myPicLabel.Right, 0, myPicLeft.BackgroundImage.Width, mHeight)

    ' Set textbox dimensions
    myTextBox.SetBounds(myPicLeft.Right, 4, Me.Width - myButton.Width - myPicLeft.Right, 13)
    ' Gives the text box the same initial text that the designer assigns.
    myTextBox.Text = EM.C(7773)

    ' Set picture button dimensions
    myButton.SetBounds(Me.Width - myButton.Width, 0, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

    ' Delays are in milliseconds.
    myCtrlToolTip.AutoPopDelay = 5000
    myCtrlToolTip.InitialDelay = 10
    myCtrlToolTip.ReshowDelay = 500
    myCtrlToolTip.ShowAlways = True
    myCtrlToolTip.Active = True
    ' One tooltip text is shared by the text box, the button and myPicLabel, while myPicLeft gets
    ' none.
    strTmp = EM.C(8151)
    ' My Control ToolTip
    myCtrlToolTip.SetToolTip(myTextBox, strTmp)
    myCtrlToolTip.SetToolTip(myButton, strTmp)
    myCtrlToolTip.SetToolTip(myPicLabel, strTmp)
  End Sub

  Private Sub ControlResized(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' Only the height is pinned, so the host can still change the width.
    Me.Height = mHeight
  End Sub

  ''' <summary>
  ''' The control and both picture boxes switch between paired enabled and disabled styles, and the
  ''' text box colours switch with them.
  ''' </summary>
  Private Sub OnEnabledChange(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
    Dim rse As RibbonLook.RibbonImage
    If Me.Enabled Then
      rse = RibbonLook.RibbonImage.Image50
    Else
      rse = RibbonLook.RibbonImage.Image51
    End If
    RibbonLook.mcAssignImage(Me, rse)

    If Me.Enabled Then
      rse = RibbonLook.RibbonImage.Image52
    Else
      rse = RibbonLook.RibbonImage.Image53
    End If
    RibbonLook.mcAssignImage(Me.myPicLabel, rse)

    If Me.Enabled Then
      rse = RibbonLook.RibbonImage.Image54
    Else
      rse = RibbonLook.RibbonImage.Image55
    End If
    RibbonLook.mcAssignImage(Me.myPicLeft, rse)

    If Me.Enabled Then
      Me.myTextBox.BackColor = Color.White
      Me.myTextBox.ForeColor = Color.Black
    Else
      Me.myTextBox.BackColor = KG.ControlFaceColor
      Me.myTextBox.ForeColor = KG.MidGray
    End If
  End Sub

  Private Sub RaiseSearch()
    ' Empty text raises nothing, but whitespace-only text is still raised because nothing trims it
    ' here.
    If (Me.myTextBox.Text.Length > 0) Then
      RaiseEvent Y(Me.myTextBox.Text)
    End If
  End Sub

  Private Sub OnTextButtonClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles myButton.Click
    RaiseSearch()
  End Sub

  Private Sub OnTextKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles myTextBox.KeyPress
    If (e.KeyChar = vbCr) Then
      ' Marking the key handled keeps the text box from processing the Enter character itself.
      e.Handled = True
      RaiseSearch()
    End If
  End Sub

  ''' <summary>
  ''' Called from Dispose when disposing is true. It disposes the three background images and clears
  ''' their references.
  ''' </summary>
  Private Shadows Sub Clean()
    Me.BackgroundImage.Dispose()
    Me.BackgroundImage = Nothing
    myPicLeft.BackgroundImage.Dispose()
    myPicLeft.BackgroundImage = Nothing
    myPicLabel.BackgroundImage.Dispose()
    myPicLabel.BackgroundImage = Nothing
  End Sub
End Class
