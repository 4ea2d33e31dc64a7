Imports System.Xml

''' <summary>
''' Panel that lays out EE buttons and TD separators in rows. O creates them from XML and places
''' each in a row by its position attribute. A row is a distinct Top value, each row is spaced
''' evenly across the width, and HB fits the height to the last row. Clicks arrive through IB
''' and leave as J with a panel id or as M with scripts.
''' </summary>
Public Class HE

    ''' <summary>
    ''' Rows start 5 pixels down and each button position adds 35, so position 3 sits at 5 + 2 x
    ''' 35 = 75.
    ''' </summary>
    Private Const num_yOffset_top As Integer = 5
    Private Const num_buttonHeight As Integer = 35

    ''' <summary>
    ''' J carries the id of the panel to show, and M carries the clicked button and its scripts.
    ''' </summary>
    Public Event J As FE
    Public Event M As GE

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Position the new object.
        SetStyle()
    End Sub
#Region " SetStyle(  ) "
    '************************************************************************************************
    ' SetStyle( )
    '************************************************************************************************
    Private Sub SetStyle()
        BackColor = KG.DefaultAccentColor
    End Sub
#End Region
#Region " O( ) : Registers the controls "
    '************************************************************************************************
    ' O( ) : Creates the buttons and separators described by the nodes.
    '************************************************************************************************
    Public Sub O(ByVal specialObjChoiceNodes As XmlNodeList)
        ' The value at OH.VH decides the control type; OH.ZE and any unknown value add
        ' nothing. S positions and adds each control before the control's own method reads the
        ' node, so those methods run with the control already parented.
        Dim childNodeName As String
        Dim CtlreCreate As XmlNode
        For Each CtlreCreate In specialObjChoiceNodes
            childNodeName = CtlreCreate.SelectSingleNode(OH.VH).Value
            Select Case childNodeName
                Case OH.VE
                    Dim my_titleBar As New WD
                    ' WD, XD and YD go through the EE overload of S, which also subscribes to
                    ' their click event. TD uses the separator overload.
                    S(my_titleBar, CtlreCreate)
                    my_titleBar.Z(CtlreCreate)
                Case OH.WE
                    Dim scriptTitleBar As New XD
                    S(scriptTitleBar, CtlreCreate)
                    scriptTitleBar.BB(CtlreCreate)
                Case OH.XE
                    Dim CustomTitleBar As New YD
                    S(CustomTitleBar, CtlreCreate)
                    CustomTitleBar.GB(CtlreCreate)
                Case OH.YE

                    Dim separatorHolder As New TD
                    S(separatorHolder, CtlreCreate)
                    separatorHolder.M(CtlreCreate)

                Case OH.ZE
            End Select
        Next
        ' HB runs once all controls exist, because the height depends on the lowest row.
        HB()
    End Sub
#End Region
#Region " S( ) "
    '************************************************************************************************
    ' S( ) LOAD A SEPARATOR IN THE PLACE HOLDER REGION.
    Private Sub S(ByRef xSeparator As TD, ByVal childXNode As XmlNode)

        ' Position defaults to 1, and each separator position adds 50 pixels, so position 2
        ' gives a Top of 55.
        Dim attributeCollection As XmlAttributeCollection = childXNode.Attributes
        Dim positionValue As Integer : positionValue = OH.DI(attributeCollection, OH.DF, 1)
        Dim text As String = OH.FI(attributeCollection, OH.DC, "", False)
        Dim my_YOffset As Integer = num_yOffset_top + (positionValue - 1) * 50

        ' BoundsSpecified.Y sets only Top. ArrangeButtons sets X later, and the size is left
        ' to the separator.
        xSeparator.SetBounds(7, my_YOffset, 7, 7, BoundsSpecified.Y)
        ' The name comes from the node's text attribute. FindControl matches against this
        ' value, so DB and Y look buttons up by it.
        xSeparator.Name = text
        Controls.Add(xSeparator)
        xSeparator.Visible = True
        xSeparator.BringToFront()
    End Sub

    '************************************************************************************************
    ' S( ) LOAD A BUTTON IN THE PLACE HOLDER REGION.
    Private Sub S(ByRef xEE As EE, ByVal childXNode As XmlNode)

        Dim attributeCollection As XmlAttributeCollection = childXNode.Attributes
        Dim positionValue As Integer : positionValue = OH.DI(attributeCollection, OH.DF, 1)
        Dim text As String = OH.FI(attributeCollection, OH.DC, "", False)
        ' Position 1 gives a Top of 5 and position 2 gives 40; buttons with the same position
        ' share a row.
        Dim my_YOffset As Integer = num_yOffset_top + (positionValue - 1) * HE.num_buttonHeight

        xEE.SetBounds(7, my_YOffset, 7, 7, BoundsSpecified.Y)
        xEE.Name = text
        Controls.Add(xEE)
        ' OB removes this handler before it disposes the button.
        AddHandler xEE.IB, AddressOf ClickHandler_Button
        xEE.Visible = True
        xEE.BringToFront()
    End Sub
#End Region

#Region " U() "
    Public Sub U()
    End Sub
#End Region

#Region " OnDisplayContent( )"
    Private Sub OnDisplayContent(ByVal btn As EE, ByVal content As VD)
        ' Content of Nothing does nothing. Kind C raises J with the panel id from I, kind D
        ' raises M with the button and the scripts from J, and any other kind raises nothing.
        If content Is Nothing Then Return

        If content.E() = VD.UD.C Then
            RaiseEvent J(content.I())
        ElseIf content.E() = VD.UD.D Then
            RaiseEvent M(btn, content.J())
        End If
    End Sub
#End Region
#Region " ClickHandler_Button( )"
    Private Sub ClickHandler_Button(ByVal btn As EE)
        ' The kind from JB picks the cast, so a button whose kind does not match its type
        ' makes CType throw. XD and YD run DB or HB before their content is read, but WD does
        ' not.
        Select Case btn.JB()
            Case EE.CE.A
                Dim panelbtn As WD = CType(btn, WD)
                OnDisplayContent(btn, panelbtn.Y())

            Case EE.CE.C
                Dim panelbtn As XD = CType(btn, XD)
                panelbtn.DB()
                OnDisplayContent(btn, panelbtn.Y())

            Case EE.CE.D
                Dim customButton As YD = CType(btn, YD)
                customButton.HB()
                OnDisplayContent(btn, customButton.Y())


        End Select
    End Sub
#End Region
#Region " Y( ) : A PUBLIC CONTROL. "
    Public Sub Y(ByVal attributeCollection As XmlAttributeCollection)

        ' A non-empty name is activated directly. An empty value instead activates each
        ' distinct XD panel name in turn. Every activation that raises J makes AE show that
        ' panel, so the last one raised stays visible.
        Dim panelName As String = OH.FI(attributeCollection, OH.WF, "", False)
        If panelName.Length > 0 Then
            Dim id As String = panelName
            DB(id)
        Else
            Dim id As String
            Dim ids As String()
            ids = Me.GetRegisteredPanelNames()
            For Each id In ids
                If Not id Is Nothing AndAlso id.Length > 0 Then
                    ActivateInitialPanel(id)
                End If
            Next
        End If
    End Sub
    Private Sub ActivateInitialPanel(ByVal id As String)
        Dim children As Control
        Dim posibleMatch As XD = Nothing
        For Each children In Controls
            ' The last matching XD in Controls wins. DB then looks it up by its Name, which
            ' may differ from the panel name matched here.
            If IsButton(children) And TypeOf children Is XD Then
                Dim childPanelBtn As XD = CType(children, XD)
                If id = childPanelBtn.AB() Then
                    posibleMatch = childPanelBtn
                End If
            End If
        Next

        If Not posibleMatch Is Nothing Then
            DB(posibleMatch.Name)
        End If
    End Sub
#End Region
#Region " GetRegisteredPanelNames( ) : "
    '************************************************************************************************
    ' GetRegisteredPanelNames( ) : Returns an array of registered panel names.
    '************************************************************************************************
    Private Function GetRegisteredPanelNames() As String()
        'Get the number of panels we have registered.
        Dim registeredPanels() As String
        ' Sized to count every button and separator, so unused slots stay Nothing and Y skips
        ' them. For example, XDs with panel names a, a and b plus one TD give a, b, Nothing,
        ' Nothing.
        ReDim registeredPanels(CountButtons() - 1)

        'Copy the names of panels to the returned array.
        Dim i As Integer = 0
        Dim controlObj As Control
        For Each controlObj In Controls
            If IsButton(controlObj) And TypeOf controlObj Is XD Then
                Dim titleBar As XD : titleBar = CType(controlObj, XD)
                Dim strPanelName As String = titleBar.AB()

                ' Array.IndexOf drops repeated names.
                If Array.IndexOf(registeredPanels, strPanelName) = -1 Then
                    registeredPanels.SetValue(strPanelName, i)
                    i += 1
                End If
            End If
        Next

        Return registeredPanels
    End Function
#End Region
#Region " CountButtons( ) "
    '************************************************************************************************
    ' CountButtons( )       Gets the number of buttons and separators.
    '************************************************************************************************
    Private Function CountButtons() As Integer
        ' Counts both EE buttons and TD separators, as IsButton does.
        Dim nNumPanels As Integer = 0

        'Loop through all the sub-controls.
        Dim children As Control
        For Each children In Controls
            If IsButton(children) Then
                nNumPanels += 1
            End If
        Next

        Return nNumPanels
    End Function
#End Region
#Region " CB()"
    '************************************************************************************************
    ' CB(): Updates the separators.
    '************************************************************************************************
    Public Sub CB()
        ' In AE.W this runs after Y, so the separators update once the initial button has been
        ' activated.
        Dim separator As TD
        Dim children As Control
        For Each children In Controls
            If IsButton(children) And TypeOf children Is TD Then
                separator = CType(children, TD)
                separator.S()
            End If
        Next
    End Sub

#End Region
#Region " DB( ) : Activates a named button. "
    ''' <summary>
    ''' Unknown names do nothing. The cast only satisfies the call; ClickHandler_Button still
    ''' chooses its path from the button's kind.
    ''' </summary>
    Public Sub DB(ByVal id As String)
        Dim found As Control = FindControl(id)
        If TypeOf found Is WD Then
            ClickHandler_Button(CType(found, WD))
        ElseIf TypeOf found Is XD Then
            ClickHandler_Button(CType(found, XD))
        ElseIf TypeOf found Is YD Then
            ClickHandler_Button(CType(found, YD))
        End If
    End Sub
#End Region
#Region " SetControlState( ) "
    '************************************************************************************************
    ' SetControlState(ByVal id As String) : takes the name of a panel title bar and sets its state.
    '************************************************************************************************
    Private Sub SetControlState(ByVal id As String)
        Dim searchedForThing As XD
        searchedForThing = CType(FindControl(id), XD)
        searchedForThing.DB()
    End Sub
#End Region
#Region " FindControl( ) : Converts an ID to a named control. "
    '************************************************************************************************
    ' FindControl( ) : Converts an ID to a named control.
    '************************************************************************************************
    Private Function FindControl(ByVal controlName As String) As Control
        Dim children As Control
        ' Returns the first button or separator with the given name, or Nothing, which DB
        ' ignores.
        For Each children In Controls
            If IsButton(children) And children.Name = controlName Then
                Return children
            End If
        Next
        Return Nothing
    End Function
#End Region
#Region " Size Sub-controls. : "
    ' These functions actually set the size of the sub-controls.
    '************************************************************************************************
    ' GetLineOffsets( ) :  Retrieves the sorted distinct yOffsets of the buttons.
    '************************************************************************************************
    Private Function GetLineOffsets() As ArrayList
        'Creates a new array to store the button YOffsets.
        Dim Ei_YOffsetArray As New ArrayList

        Dim i_Offset As Integer
        ' Collects each distinct Top once, sorted ascending. For example, Tops of 40, 5 and 40
        ' give [5, 40], which is two rows.
        Dim nNumControls As Integer = Controls.Count - 1
        For i_Offset = 0 To nNumControls
            'Set the control equal to a general control.
            Dim controlCtl As Control = Controls(i_Offset)

            'Only look at the YOffsets on a button.
            If IsButton(controlCtl) Then
                Dim top As Integer : top = controlCtl.Top

                'At this time we want to exclude duplicate values.
                If Ei_YOffsetArray.Contains(top) Then
                Else
                    'If the offset is not there then add it.
                    Ei_YOffsetArray.Add(top)
                End If
            End If
        Next i_Offset

        'Sort the array.
        Ei_YOffsetArray.Sort()

        'Return the y-coordinates by which all the buttons can be arranged.
        Return Ei_YOffsetArray
    End Function

    '************************************************************************************************
    ' HB( ) : Updates the container panel height.
    '************************************************************************************************
    Public Sub HB()

        ' Height reaches the bottom of the lowest row plus the top margin, so rows at 5 and 40
        ' give 40 + 35 + 5 = 80. With no controls the height is 5.
        Dim arrYOffsetsOfLines As ArrayList : arrYOffsetsOfLines = GetLineOffsets()

        'Update the container panel size.
        If arrYOffsetsOfLines.Count > 0 Then
            Height = CInt(arrYOffsetsOfLines.Item(arrYOffsetsOfLines.Count - 1)) + HE.num_buttonHeight + num_yOffset_top
        Else
            Height = num_yOffset_top
        End If

    End Sub
#End Region
#Region " UpdateButtons( ) "
    '************************************************************************************************
    ' UpdateButtons( )
    '************************************************************************************************
    Private Sub UpdateButtons()
        ' Widths are fitted first, because ArrangeButtons spaces each row using the final
        ' widths.
        SetAllLabelProperties()

        'First we need to find out the Y-Offset of the lines.
        Dim arrYOffsetsOfLines As ArrayList
        arrYOffsetsOfLines = GetLineOffsets()

        'Loop through all of the lines and arrange the buttons in the line.
        Dim nLine As Integer
        For Each nLine In arrYOffsetsOfLines
            ArrangeButtons(nLine)
        Next nLine
    End Sub

#End Region
#Region " SetAllLabelProperties( ) : Resizes the labels so that the text does not overflow. "
    '************************************************************************************************
    ' SetAllLabelProperties( ) : Resizes the labels so that the text does not overflow.
    '************************************************************************************************
    Private Sub SetAllLabelProperties()
        Dim control As Control
        Dim button As EE
        'Loop through the label button array.
        For Each control In Controls
            ' Only EE controls are measured; separators keep their own width.
            If TypeOf control Is EE Then
                button = CType(control, EE)
                button.TB()
            End If
        Next
    End Sub
#End Region
#Region " IsButton( ) : Looks for buttons and separators. "
    '************************************************************************************************
    ' IsButton( )
    '************************************************************************************************
    Private Function IsButton(ByVal a_Control As Control) As Boolean
        ' Buttons and separators both count, so separators take part in rows, spacing and
        ' height.
        If TypeOf a_Control Is EE Then
            Return True
        End If
        If TypeOf a_Control Is TD Then
            Return True
        End If
        Return False
    End Function
#End Region
#Region " ArrangeButtons( )  : Sets the positions of the buttons. "
    '************************************************************************************************
    ' ArrangeButtons( )  : Sets the positions of the buttons.
    '************************************************************************************************
    Private Sub ArrangeButtons(ByVal nYOffsetNumber As Integer)
        Dim i As Integer
        Dim Threadwork As Control
        ' All controls whose Top equals the row offset share the width. Each gap is (Width -
        ' total control width) \ (count + 1), placed before, between and after them.
        Dim numberOfControls As Integer = Controls.Count - 1
        Dim numberOfButtonsInLine As Integer = 0
        Dim numberClickableThing As Integer
        Dim totalButtonWidth As Integer = 0
        Dim totalEmptySpace As Integer
        Dim spaceBetween As Integer
        Dim leftXOffset As Integer = 0
        Dim lastPosition As Integer = 0

        'Make sure there are controls.
        If numberOfControls < 0 Then Exit Sub

        'First determine how many buttons we have to play with.
        For i = 0 To numberOfControls
            Threadwork = Controls(i)
            If IsButton(Threadwork) Then
                If Threadwork.Top = nYOffsetNumber Then
                    'We found one.  Add it!
                    numberOfButtonsInLine = numberOfButtonsInLine + 1
                    totalButtonWidth += Threadwork.Width
                End If
            End If
        Next i

        'Now that we know the button count and how many spaces we have to play with.. We can pad them evenly!
        totalEmptySpace = Width - totalButtonWidth
        numberClickableThing = numberOfButtonsInLine + 1
        ' Integer division leaves any remainder at the right. Width 600 with widths 100, 120
        ' and 80 gives 300 \ 4 = 75 and X positions 75, 250 and 445. If the controls are wider
        ' than the strip, the gap turns negative and they overlap.
        spaceBetween = totalEmptySpace \ numberClickableThing

        'Now that we have all the information calculated.  We need to step through and set their stuff.
        numberClickableThing = 0
        lastPosition = 0
        leftXOffset = spaceBetween

        'Set the position of the buttons.
        For i = (numberOfControls) To 0 Step -1
            ' Walks Controls backwards. Each new control was brought to the front, which is
            ' index 0, so this visits them in creation order and they run left to right as in
            ' the XML.
            Threadwork = Controls(i)
            If IsButton(Threadwork) Then
                If Threadwork.Top = nYOffsetNumber Then
                    'Increment the number of buttons we have so far.
                    numberClickableThing = numberClickableThing + 1

                    lastPosition = numberClickableThing

                    'Assign the x-position.
                    Dim posX As Integer = leftXOffset

                    ' Only X changes, so the row's Top stays the key that GetLineOffsets uses.
                    Threadwork.SetBounds(posX, 0, 0, 0, BoundsSpecified.X)    'Only set the x co-ordinate.

                    'Increment the x-offset! Move to the next button.
                    leftXOffset = leftXOffset + spaceBetween + Threadwork.Width
                End If
            End If
        Next i
    End Sub
#End Region
#Region " Updates the size of the control. "
    ''' <summary>
    ''' Runs on every size change, including the height change made by HB.
    ''' </summary>
    Private Sub OnSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Public entry that AE.JB uses to lay out the rows again.
    ''' </summary>
    Public Sub NB()

        UpdateButtons()
    End Sub
#End Region
#Region " OB( ) : Clean up controls. "
    '************************************************************************************************
    ' OB() : Clean up controls.
    '************************************************************************************************
    Public Sub OB()
        Dim control As Control
        Dim i_Index As Integer
        ' Walks backwards because removal shifts later indices. Every child is removed and
        ' disposed; Dispose calls this when children remain.
        For i_Index = Controls.Count - 1 To 0 Step -1
            control = Controls.Item(i_Index)

            If TypeOf control Is EE Or TypeOf control Is WD Or TypeOf control Is XD Or TypeOf control Is YD Then
                Dim button As EE
                button = CType(control, EE)
                ' Detaches the handler added in S before the button is disposed.
                RemoveHandler button.IB, AddressOf ClickHandler_Button
                Controls.Remove(button)
                button.Dispose()
                button = Nothing
                control = Nothing

            ElseIf TypeOf control Is TD Then
                Dim thing As TD : thing = CType(control, TD)
                Controls.Remove(thing)
                thing.Dispose()
                thing = Nothing
                control = Nothing
            Else
                Controls.Remove(control)
                control.Dispose()
                control = Nothing
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Signature of J; AE matches the id against the ZD Tags.
    ''' </summary>
    Public Delegate Sub FE(ByVal panelId As Integer)
    ''' <summary>
    ''' Signature of M. It is raised with the clicked button so AE can reach that button's
    ''' parents.
    ''' </summary>
    Public Delegate Sub GE(ByVal btn As EE, ByVal scripts As OE)

End Class
