Option Strict On
Option Explicit On 
Imports System.ComponentModel
Imports Telsavex.mc.Res

Public Class JB
Inherits System.Windows.Forms.UserControl
  ''  Define two types of colors
  ''  to show
  Public Enum c As Byte
    ''' <summary>
    ''' A makes FillColorList and DrawColorItem use the shared webColorNames array, and C makes them
    ''' use the per-instance otherColorNames array.
    ''' </summary>
    A
    C
  End Enum

  ''  Define two types of cues for focus
  ''  the borders are highlighted
  Public Enum d As Byte
    ''' <summary>
    ''' With A, a focused list item is filled with the blended focusTint and keeps MenuText text.
    ''' With C, it is filled with the system Highlight color and its text is drawn in HighlightText.
    ''' </summary>
    A
    C
  End Enum

  ''  The default and empty colours the designer sets
  Public Enum ec_Default
    DarkBlue
  End Enum

  Public Enum ec_Nothing
    _Nothing
  End Enum

  ''  New instance of web safe color array
  Private Shared webColorNames() As String = Split(EM.C(2636), EM.C(5364))

  ''  Custom variables
  Private otherColorNames() As String
  ''' <summary>
  ''' Holds the blend from GetFocusTintColor. It is computed in the constructor and recomputed only
  ''' when BB is set to d.A, so later system color changes reach it only then.
  ''' </summary>
  Private focusTint As Color
  Private colorType As c
  Private selectedColor As Color
  Private focusStyle As d

  ''  Have to use this procedure since the
  ''  interemediate class ColorComboBox can't 
  ''  expose events if declared WithEvents
  Public Delegate Sub IB(ByVal SelectedColor As Color)

  ''' <summary>
  ''' Raised from S's SelectedIndexChanged with the color named by the selected text, including when
  ''' AB changes the selection in code.
  ''' </summary>
  Public Event V As IB

  Public Sub New()
    MyBase.New()

    Me.otherColorNames = Split(EM.C(5367), EM.C(5364))
    Me.focusTint = Me.GetFocusTintColor
    ' The list starts empty because neither array is loaded into S here; items appear only after Z
    ' is assigned, which calls FillColorList.
    Me.colorType = c.A
    Me.focusStyle = d.A

    ''  This call is required by the Windows.Forms Form Designer.
    '' Initialise colorcombox attributes
    Me.InitializeComponent()

  End Sub

  '   ************  OTHER EVENTS ********************

  Private Sub S_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles S.SelectedIndexChanged
    ' Each item text is a color name, so Color.FromName turns it back into a color; selectedColor
    ' is updated before listeners are told.
    Me.selectedColor = Color.FromName(Me.S.Text)
    RaiseEvent V(Color.FromName(Me.S.Text))
  End Sub

  Private Sub JB_FontChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FontChanged
    ' Keeps the inner ComboBox font in step with the control's font, which also sets the text
    ' height DrawColorItem uses to center item names.
    Me.S.Font = Me.Font
  End Sub


#Region "Property Procedure"


  <Category("Display"), Description("Gets and sets the type of color shown in list.")> Public Property Z() As c
    Get
      Return Me.colorType
    End Get
    Set(ByVal Value As c)
      ' Assigning reloads S from the chosen array, which clears the list and with it the current
      ' selection, so set this before AB.
      Me.colorType = Value

      ''  Recreate palette 
      Me.FillColorList(Value)

    End Set
  End Property

  <Category("Display"), Description("Gets and sets the currently selected color.")> Public Property AB() As Color
    Get
      Return Me.selectedColor
    End Get
    Set(ByVal Value As Color)
      Me.selectedColor = Value
      Dim index As Integer
      ' FindStringExact looks for the color's Name, and a color whose Name is not in the current
      ' list gives -1, which clears the selection. Any change of index fires
      ' S_SelectedIndexChanged, which re-derives selectedColor from the item text and raises V.
      index = Me.S.FindStringExact(Me.selectedColor.Name)
      Me.S.SelectedIndex = index
    End Set
  End Property

  <Category("Display"), Description("Gets and sets the default color.")> Public Property Color_Default() As ec_Default

  <Category("Display"), Description("Gets and sets the color that stands for none.")> Public Property Color_Nothing() As ec_Nothing

  <Category("Display"), Description("Gets and sets the focus style.")> Public Property BB() As d
    Get
      Return Me.focusStyle
    End Get
    Set(ByVal Value As d)
      Me.focusStyle = Value
      ' Only style A draws with focusTint, so the blend is refreshed from the current system
      ' colors when switching to it; style C reads Highlight at draw time.
      If Me.focusStyle = d.A Then Me.focusTint = GetFocusTintColor()
    End Set
  End Property

  '''  *******   OTHER FUNCTION ***********************
  Private Sub S_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles S.DrawItem
    ' Index -1 arrives when there is no item to draw, such as an empty edit area, and nothing is
    ' painted then.
    If e.Index = -1 Then Exit Sub

    Dim isFocused As Boolean

    '  ''Should the Color be drawn as a selectd item in the Combobox
    '  ''by default it is drawn as a listbox item
    If (e.State And DrawItemState.ComboBoxEdit) <> 0 Then
      Me.DrawItemBackground(False, e.Graphics, e.Bounds)
      isFocused = False
    ElseIf (e.State And DrawItemState.Focus) <> 0 Then
      Me.DrawItemBackground(True, e.Graphics, e.Bounds)
      isFocused = True
    Else
      Me.DrawItemBackground(False, e.Graphics, e.Bounds)
      isFocused = False
    End If

    ''  Draw color item
    Me.DrawColorItem(e.Graphics, e.Bounds, e.Index, Me.colorType, isFocused)

  End Sub

  ''  Created for readability
  Private Sub FillColorList(ByVal kind As c)
    Dim colorNames() As String
    Dim lastIndex As Integer

    ' The array chosen here must match the one DrawColorItem indexes, which is why both switch on
    ' colorType. Names are added in array order, so item index equals array index.
    If kind = c.A Then
      colorNames = webColorNames
    Else
      colorNames = Me.otherColorNames
    End If

    lastIndex = colorNames.GetUpperBound(0)

    Me.S.Items.Clear()
    Dim i As Integer
    For i = 0 To lastIndex
      Me.S.Items.Add(colorNames(i))
    Next i
  End Sub

  Private Sub DrawColorItem(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal index As Integer, ByVal kind As c, ByVal isFocused As Boolean)
    Dim colorName As String = ""
    Dim borderPen As Pen
    Dim textBrush As New SolidBrush(Color.FromKnownColor(KnownColor.MenuText))

    If Me.focusStyle = d.C And isFocused = True Then
      textBrush.Color = Color.FromKnownColor(KnownColor.HighlightText)
    End If

    Select Case kind
      Case c.A
        ' e.Index is used directly as the array index, relying on FillColorList having added every
        ' name of the same array in order.
        colorName = webColorNames(index)
      Case c.C
        colorName = Me.otherColorNames(index)
    End Select

    Dim colorBrush As New SolidBrush(Color.FromName(colorName))
    '' change to color black so boders are drawn
    borderPen = New Pen(Color.Black, 1)

    With g

      ''  Fill color
      .FillRectangle(colorBrush, bounds.Left + 2, bounds.Top + 2, 20, bounds.Height - 4)
      .DrawRectangle(borderPen, New Rectangle(bounds.Left + 1, bounds.Top + 1, 21, bounds.Height - 3))

      ''  Draw Text
      .DrawString(colorName, Me.S.Font, textBrush, _
        bounds.Left + 28, bounds.Top + (bounds.Height - Me.S.Font.GetHeight) / 2)

    End With

    textBrush.Dispose()
    colorBrush.Dispose()
    borderPen.Dispose()

  End Sub

  Private Sub DrawItemBackground(ByVal highlighted As Boolean, ByVal g As Graphics, ByVal bounds As Rectangle)
    If highlighted = False Then
      ' Unhighlighted items get the window color over the whole bounds, erasing any earlier
      ' highlight.
      Using windowBrush As New SolidBrush(SystemColors.Window)
        g.FillRectangle(windowBrush, bounds.Left, bounds.Top, bounds.Width, bounds.Height)
      End Using
    Else
      Dim framePen As New Pen(Color.FromKnownColor(KnownColor.Highlight))
      Dim fillBrush As New SolidBrush(Color.FromKnownColor(KnownColor.Highlight))

      ' Style A swaps only the fill for the softer tint, while the frame stays in the full
      ' Highlight color.
      If Me.focusStyle = d.A Then fillBrush.Color = Me.focusTint

      g.FillRectangle(fillBrush, bounds.Left, bounds.Top, bounds.Width, bounds.Height)
      g.DrawRectangle(framePen, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1)

      framePen.Dispose()
      fillBrush.Dispose()
    End If
  End Sub

  Private Function GetFocusTintColor() As Color
    ''  This functions computes a blend of color to generate a 
    ''  tint color before drawing a rectangle on focus
    ''  Transparecny value
    Dim transparency As Integer = 70
    Dim highlight As Color = Color.FromArgb(255, Color.FromKnownColor(KnownColor.Highlight))
    Dim windowColor As Color = Color.FromArgb(255, Color.FromKnownColor(KnownColor.Window))
    Dim blended As Color
    Dim red, green, blue As Byte

    red = CType(CSng(((highlight.R * transparency) / 255) + (windowColor.R * CSng((255 - transparency) / 255))), Byte)
    blue = CType(CSng(((highlight.B * transparency) / 255) + (windowColor.B * CSng((255 - transparency) / 255))), Byte)
    green = CType(CSng(((highlight.G * transparency) / 255) + (windowColor.G * CSng((255 - transparency) / 255))), Byte)

    blended = Color.FromArgb(255, red, green, blue)

    Return blended

  End Function


  ''' <summary>
  ''' Maps a color back to a name by comparing packed ARGB values against each web color in order
  ''' and returning the first match. Only webColorNames is searched, and a color matching none gives
  ''' String.Empty.
  ''' </summary>
  Public Shared Function HB(ByVal target As Color) As String

    Dim colorName As String
    Dim namedColor As Color
    Dim lastIndex As Integer
    Dim i As Integer
    lastIndex = webColorNames.GetUpperBound(0)
    For i = 0 To lastIndex
      colorName = webColorNames(i)
      namedColor = Color.FromName(colorName)
      If target.ToArgb = namedColor.ToArgb Then
        Return namedColor.Name
      End If
    Next i
    Return String.Empty
  End Function

#End Region

End Class

''' <summary>
''' Button drawn entirely from the four images in D, indexed by KB: 0 normal, 1 hover, 2 pressed, 3
''' disabled. The mouse handlers track hover and press and invalidate, so OnPaint draws the image
''' for BB.
''' </summary>
Public Class LB
Inherits System.Windows.Forms.Button

  Public Enum KB As Integer
    A
    C
    D
    E
  End Enum

  Private buttonWidth As Integer
  Private buttonHeight As Integer
  Protected D() As Image
  Private isMouseOver As Boolean
  Private isMouseDown As Boolean

  Public Sub New()
    MyBase.New()
    Me.buttonWidth = 30
    Me.buttonHeight = 30
    ' D must be sized before ResetState clears its four slots.
    ReDim Me.D(3)
    Me.InitializeComponent()
    Me.ResetState()
  End Sub

  Private Sub ResetState()

    Me.Text = EM.C(5979)

    Me.isMouseDown = False
    Me.isMouseOver = False

    Me.D(0) = Nothing
    Me.D(1) = Nothing
    Me.D(2) = Nothing
    Me.D(3) = Nothing

  End Sub


  Public Sub V(ByVal normalImage As String, ByVal hoverImage As String, ByVal pressedImage As String, ByVal disabledImage As String)

    ' S is overridable, so in NB this call also frees the toggled image set before the new images
    ' load.
    Me.S()
    Me.D(0) = cmcgRes2.mcGetResourceImage(normalImage)
    Me.D(1) = cmcgRes2.mcGetResourceImage(hoverImage)
    Me.D(2) = cmcgRes2.mcGetResourceImage(pressedImage)
    Me.D(3) = cmcgRes2.mcGetResourceImage(disabledImage)

    ' The control takes the size of the normal image and LB_Resize pins it there; without a normal
    ' image, the 30 x 30 default stays.
    If Me.D(0) IsNot Nothing Then
      Me.buttonWidth = Me.D(0).Width
      Me.buttonHeight = Me.D(0).Height
      Me.SetBounds(0, 0, Me.buttonWidth, Me.buttonHeight, BoundsSpecified.Size)
    End If

  End Sub

  Private Sub LB_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
    If e.Button = MouseButtons.Left Then
      Me.isMouseDown = True
      Me.Invalidate()
    End If
  End Sub

  ''' <summary>
  ''' Only the left button ends the pressed look. NB flips its toggle in OnMouseUp before this
  ''' handler runs, so the Invalidate here repaints with the new toggle state.
  ''' </summary>
  Protected Overridable Sub O(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
    If e.Button = MouseButtons.Left Then
      Me.isMouseDown = False
      Me.Invalidate()
    End If
  End Sub

  Private Sub LB_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
    Me.isMouseOver = True
    Me.Invalidate()
  End Sub

  Private Sub LB_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
    Me.isMouseOver = False
    Me.Invalidate()
  End Sub

  Private Sub LB_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    ' Any resize, whether by layout or by the designer, is undone: width and height are forced
    ' back to the size recorded by V.
    Me.Width = Me.buttonWidth
    Me.Height = Me.buttonHeight
  End Sub


#Region "Standard Drawing"

  Protected Function BB() As LB.KB

    ' Disabled beats pressed and pressed beats hover; for example, an enabled button that is both
    ' pressed and hovered gives KB.D, the pressed image.
    Dim state As KB = KB.A
    If Me.Enabled Then
      If Me.isMouseDown Then
        state = KB.D
      ElseIf Me.isMouseOver Then
        state = KB.C
      End If
    Else
      state = KB.E
    End If
    Return state

  End Function

  Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)

    Dim state As KB = Me.BB

    ' MyBase.OnPaint is not called, so the standard button face is never drawn. A missing image
    ' for the current state shows a blue block with the control's Name instead.
    If Me.D(state) Is Nothing Then
      Using blueBrush As New SolidBrush(Color.Blue), nameFont As New Font(EM.C(6000), 10), nameBrush As New SolidBrush(Color.Beige)
        e.Graphics.FillRectangle(blueBrush, 0, 0, Me.Width, Me.Height)
        e.Graphics.DrawString(Me.Name, nameFont, nameBrush, 10, 10)
      End Using
    Else
      e.Graphics.DrawImage(Me.D(state), 0, 0)
    End If

  End Sub

  Protected Overridable Sub S()

    ' Each slot is disposed and set to Nothing, so a repeated call, as when NB.V calls S before
    ' LB.V does, does nothing more.
    If Me.D(0) IsNot Nothing Then
      Me.D(0).Dispose()
      Me.D(0) = Nothing
    End If
    If Me.D(1) IsNot Nothing Then
      Me.D(1).Dispose()
      Me.D(1) = Nothing
    End If

    If Me.D(2) IsNot Nothing Then
      Me.D(2).Dispose()
      Me.D(2) = Nothing
    End If
    If Me.D(3) IsNot Nothing Then
      Me.D(3).Dispose()
      Me.D(3) = Nothing
    End If
  End Sub


#End Region

End Class
