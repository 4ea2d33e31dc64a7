Partial Public Class HD
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitControl relies on myM and myLinkLbl already existing, so it must run after
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitControl()
    End Sub

#Region " Private vars "

    ''' <summary>
    ''' These are the right and bottom margins that Redraw keeps between the details link label
    ''' and the viewer's bottom-right corner.
    ''' </summary>
    Private MTop As Integer = 10, MLeft As Integer = 10

    ''' <summary>
    ''' This is used only when mySizeSource is non-empty, to place the scaled viewer inside the
    ''' control.
    ''' </summary>
    Private myAlignment As Drawing.ContentAlignment

    ''' <summary>
    ''' An empty size (0 by 0) makes Redraw fill the control minus a margin. Any other size
    ''' makes Redraw scale to that aspect ratio.
    ''' </summary>
    Private mySizeSource As System.Drawing.Size

    ''' <summary>
    ''' SetSource, LoadFile, ImportFile and SaveFile prepend this string when their base-dir
    ''' flag is True.
    ''' </summary>
    Private myPath As String

    ''' <summary>
    ''' When False, Redraw leaves the details label where it is.
    ''' </summary>
    Private myDetailsEnabled As Boolean

    ''' <summary>
    ''' SetFromElement sets this together with myHasRelatedLinks. ReleaseResources calls I() on
    ''' it and clears both.
    ''' </summary>
    Private myRLHandler As OE

    Private myHasRelatedLinks As Boolean

    Private myNode As System.Xml.XmlNode

#End Region

#Region " Public Properties "

    Public Function GetNode() As System.Xml.XmlNode
        Return myNode
    End Function

    Public Function GetPath() As String
        Return myPath
    End Function

#Region " RelatedLinks "

    Public Function GetRelatedLinksHandler() As OE
        Return myRLHandler
    End Function

    Public Function HasRelatedLinks() As Boolean
        Return myHasRelatedLinks
    End Function

#End Region

#End Region

#Region " Events "

#Region " Redraw On Resize "

    ''' <summary>
    ''' After ReleaseResources sets myM to Nothing, this guard keeps a late resize from reaching
    ''' the released viewer.
    ''' </summary>
    Private Sub HD_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If (myM Is Nothing) Then Return

        Redraw()

    End Sub

#End Region

#End Region

#Region " Private Functions "


#Region " ResolvePath "

    Private Function ResolvePath(ByVal thePath As String) As String

        ' ensure that a path is valid

        Dim theResolver As FG
        ' The base string comes from FG.A.VJ.TB. GG.V receives the input, the result variable
        ' and that base, and whatever theResult holds after the call is returned.
        theResolver = FG.A
        Dim theSource As DC
        theSource = theResolver.VJ

        Dim theBase As String
        theBase = theSource.TB

        Dim theInput As String
        theInput = thePath

        Dim theResult As String
        ' theResult starts as cmcFiles.FD joined to cmcFiles.NB before GG.V is called.
        theResult = Telsavex.mc.mcGlobals.cmcFiles.FD & Telsavex.mc.mcGlobals.cmcFiles.NB

        GG.V(theInput, theResult, theBase)

        Return theResult

    End Function

#End Region

#Region " Dialog handlers "

    Private Sub myLinkLbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles myLinkLbl.LinkClicked

        ' show the context menu
        mniPositioningEnable.Enabled = False
        ' Launch and Positioning Enable are disabled every time the menu opens, whatever state
        ' they were left in.
        mniLaunch.Enabled = False

        ' The viewer's spin and mouse state can change outside this menu, so the checks are
        ' re-read from myM just before showing it.
        UpdateSpinCheck()
        UpdateMouseChecks()


        ' The menu opens at the label's top-left corner, in this control's coordinates.
        myMediaMenu.Show(Me, myLinkLbl.Bounds.Location)

    End Sub

    Private Sub mniLaunch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniLaunch.Click

        Dim m As String
        ' The viewer's current Source is handed to cmcFiles.XC under the "Molecule" key.
        m = myM.Source

        Telsavex.mc.mcGlobals.cmcFiles.XC("Molecule", m)

    End Sub

    Private Sub mniPositioningEnable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniPositioningEnable.Click

        HH.E(Me)

    End Sub

    Private Sub mniInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniInfo.Click

        Dim myInfo As System.IO.FileInfo
        ' If Source does not name an existing file, reading Length below throws
        ' FileNotFoundException, and nothing here catches it.
        myInfo = New System.IO.FileInfo(myM.Source)


        Dim msg As String
        msg = ""
        msg &= "File properties:" & vbCrLf & vbCrLf

        msg &= "  Name: " & myInfo.Name
        msg &= vbCrLf & "  Size: " & myInfo.Length & " bytes"
        msg &= vbCrLf

        msg &= vbCrLf & "  Control:"
        ' These are the location in the parent's coordinates and the current size of this
        ' control, not of the embedded viewer.
        msg &= vbCrLf & "    Location: " & Me.Location.ToString & vbCrLf & "    Size: " & Me.Size.ToString

        msg &= vbCrLf


        MsgBox(msg.TrimStart, MsgBoxStyle.OkOnly, "Molecule properties")

    End Sub

    Private Sub mniFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniFit.Click

        myM.FitToView()

    End Sub

    Private Sub mniSpin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniSpin.Click

        ' toggle the spin mode

        Dim thePlayState As Integer
        ' Any non-zero Spin value counts as spinning, so 0 becomes 1 and every other value
        ' becomes 0.
        thePlayState = myM.Spin

        If (thePlayState = 0) Then
            myM.Spin = 1
        Else
            myM.Spin = 0
        End If

        UpdateSpinCheck()

    End Sub

    Private Sub UpdateSpinCheck()
        Dim thePlayState As Integer
        thePlayState = myM.Spin

        ' The check is driven by the viewer's value, so a Spin of 2 would also show as
        ' checked.
        mniSpin.Checked = (thePlayState <> 0)

    End Sub

    Private Sub UpdateMouseChecks()

        Dim theMouseMode As Integer
        theMouseMode = myM.Mouse

        ' Exactly one item is checked when Mouse is 1 to 5. Any other value leaves all five
        ' unchecked.
        mniMouse1.Checked = (theMouseMode = 1)
        mniMouse2.Checked = (theMouseMode = 2)
        mniMouse3.Checked = (theMouseMode = 3)
        mniMouse4.Checked = (theMouseMode = 4)
        mniMouse5.Checked = (theMouseMode = 5)

    End Sub

    Private Sub mniMouse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                                           mniMouse1.Click, _
                                                                           mniMouse2.Click, _
                                                                           mniMouse3.Click, _
                                                                           mniMouse4.Click, _
                                                                           mniMouse5.Click

        ' All five mouse items share this handler. The sender identifies which one was
        ' clicked.
        SetMouseMode(CType(sender, MenuItem))

    End Sub

    Private Sub SetMouseMode(ByVal theItem As MenuItem)

        ' The checks are updated before the viewer is changed, so the menu reflects the click
        ' even if the assignment fails.
        CheckMenuItem(theItem)
        ApplyMouseMode(theItem)

    End Sub


    Private Sub CheckMenuItem(ByVal theItem As MenuItem)

        Dim mni As MenuItem
        ' Parent is the Mouse submenu, so clearing all of its items and then checking one
        ' gives radio-button behaviour.
        For Each mni In theItem.Parent.MenuItems
            mni.Checked = False
        Next
        theItem.Checked = True


    End Sub

    Private Sub ApplyMouseMode(ByVal theItem As MenuItem)

        ' Item position maps to mode number by adding one. For example, mniMouse3 at index 2
        ' sets Mouse to 3.
        Select Case theItem.Index

            Case 0, 1, 2, 3, 4
                myM.Mouse = theItem.Index + 1

        End Select

    End Sub


#End Region

#Region " AddMonomerLabel "

    ''' <summary>
    ''' The sequence is: clear the selection, apply AtomStyleDefault, select residue
    ''' RA=theIndex, apply theStyle, then clear the selection again. The final clear leaves
    ''' nothing selected for the next style call.
    ''' </summary>
    Public Sub AddMonomerLabel(ByVal theIndex As Integer, ByVal theStyle As String)

        ' theStyle is the style to use.

        myM.UnselectAll()

        myM.SetAtomDisplayStyle("AtomStyleDefault")

        ' mark the object we want

        myM.SelectFromSpec("RA=" & CStr(theIndex))

        ' set its style

        myM.SetAtomDisplayStyle(theStyle)

        ' remove from display
        myM.UnselectAll()


    End Sub

    ''' <summary>
    ''' This follows the same pattern as AddMonomerLabel, but the selection is by chain number
    ''' rather than residue.
    ''' </summary>
    Public Sub AddChainLabel(ByVal theIndex As Integer, ByVal theStyle As String)

        myM.UnselectAll()
        myM.SetAtomDisplayStyle("AtomStyleDefault")
        myM.SelectFromSpec("CHAIN=" & CStr(theIndex))

        myM.SetAtomDisplayStyle(theStyle)

        myM.UnselectAll()

    End Sub

    ''' <summary>
    ''' The template is turned into a path and loaded relative to myPath through LoadFile.
    ''' </summary>
    Public Sub AddResidueLabel(ByVal theIndex As Integer, ByVal theTemplate As String, ByVal thePad As Integer)

        myM.UnselectAll()

        Dim myCode As String
        Dim pc As Char = System.Convert.ToChar("0")
        Dim myPad As Integer
        myPad = thePad

        ' The index is zero-padded to thePad digits and a dot is appended. For example, index
        ' 7 with pad 3 turns "res{residue-index}mol" into "res007.mol". A pad no larger than
        ' the digit count leaves the number unchanged.
        myCode = theTemplate.Replace("{residue-index}", (CStr(theIndex).PadLeft(myPad, pc) & "."))


        ' Passing True prefixes myPath, and the result then goes through ResolvePath.
        Me.LoadFile(myCode, True)
        myM.UnselectAll()

    End Sub

#End Region

#Region " System compliance "


    ''' <summary>
    ''' The atom style is always switched off. The surface and the distance monitors are removed
    ''' only when their flags are True.
    ''' </summary>
    Public Sub ClearDisplay(ByVal clearSurface As Boolean, ByVal clearMonitors As Boolean)

        If (myM Is Nothing) Then Return


        myM.UnselectAll()
        myM.SetAtomDisplayStyle("Off")

        If (clearSurface) Then

            myM.SetSurfaceDisplayStyle("Off")

        End If

        If (clearMonitors) Then

            myM.MonitorsRemove()

        End If

    End Sub



#End Region

#Region " ApplyFX "

    Public Sub ApplyFX(ByVal theThreshold As OH.MH)

        Dim thresh As String

        ' The threshold enum is converted to its integer value, and OH.JG turns that into the
        ' style name passed to the viewer.
        thresh = OH.JG(CInt(theThreshold))


        myM.SetAtomDisplayStyle(thresh)


    End Sub


#End Region

#Region " XFX: CPK "

    ''' <summary>
    ''' Mode A colours chains from a comma-separated list in theNode's text. Mode C restores the
    ''' default colour scheme. Other modes only clear the selection.
    ''' </summary>
    Public Sub ApplyCPK(ByVal theNode As Xml.XmlNode, ByVal theMode As OH.NH)
        ' apply coloured spheres

        If (myM Is Nothing) Then Return
        myM.UnselectAll()

        Select Case theMode

            Case OH.NH.A

                If (theNode IsNot Nothing) Then

                    If (theNode.InnerText.Trim.Length > 0) Then

                        Dim myItems() As String
                        myItems = theNode.InnerText.Split(","c)

                        Dim mycolor As System.Drawing.Color
                        Dim myR, myG, myB As Integer
                        Dim j As Integer
                        Dim idx As Integer
                        Dim lngCol As UInteger
                        Dim myItem As String

                        ' j starts at 0, so the first chain selected is CHAIN=0. The loop
                        ' stops at the first chain number whose selection yields an empty RA
                        ' property, or at the end of the list.
                        myM.SelectFromSpec("CHAIN=" & j)

                        ' Entry j of the list colours chain j. Chains past the end of a shorter
                        ' list keep their colour.
                        While (j < myItems.Length AndAlso myM.GetObjectProperty("RA").Length >= 1)

                            ' process list of passed in colours, one per chain
                            myItem = myItems(j)

                            ' A numeric entry is used directly as the colour value, without
                            ' conversion.
                            If (IsNumeric(myItem)) Then

                                ' a direct color code
                                idx = CInt(Val(myItem))

                            ElseIf (myItem.Trim().ToLower.StartsWith("rgb")) Then

                                ' After upper-casing, the characters at positions 3 to 8 are
                                ' read two at a time as hexadecimal red, green and blue bytes.
                                myItem = myItem.Trim.ToUpper()

                                myR = CInt(Val("&H" & myItem.Substring(3, 2)))
                                myG = CInt(Val("&H" & myItem.Substring(5, 2)))
                                myB = CInt(Val("&H" & myItem.Substring(7, 2)))

                                ' ToOle packs the colour as red plus green times 256 plus blue
                                ' times 65536. For example, pure red (255, 0, 0) becomes 255.
                                mycolor = Color.FromArgb(myR, myG, myB)

                                ' get the olecolor val
                                idx = System.Drawing.ColorTranslator.ToOle(mycolor)

                            Else

                                ' Anything that is neither numeric nor RGB-prefixed is treated
                                ' as a known colour name.
                                mycolor = Color.FromName(myItem.Trim)
                                idx = System.Drawing.ColorTranslator.ToOle(mycolor)

                            End If
                            ' Convert.ToUInt32 throws OverflowException for a negative value,
                            ' so numeric entries must not be negative.
                            lngCol = System.Convert.ToUInt32(idx)
                            myM.SetColor(lngCol)


                            ' The current chain is unselected before the next chain number is
                            ' selected and tested by the While condition.
                            myM.UnselectAll()
                            j += 1
                            myM.SelectFromSpec("CHAIN=" & j)

                        End While

                    End If

                End If

            Case OH.NH.C

                myM.SetAtomColorScheme("default")


        End Select

        myM.UnselectAll()


    End Sub


#End Region

    Public Sub ApplyAtomCluster(ByVal isLarge As Boolean, ByVal theNode As Xml.XmlNode, ByVal theThreshold As OH.MH, ByVal fitToView As Boolean)

        ' get the correct threshold
        Dim d_src As Xml.XmlAttributeCollection
        d_src = theNode.Attributes

        ' get the correct thresh (based on the SameAsLarge flag)
        Dim e_threshold As OH.MH
        ' OH.KI reads the OH.DG attribute and falls back to the caller's threshold.
        e_threshold = OH.KI(d_src, OH.DG, theThreshold)

        Dim stylestr As String
        stylestr = OH.JG(CInt(e_threshold))


        Dim f_index As String

        ' An empty result (attribute absent) skips the styling step but still runs the
        ' related-link and fit steps.
        f_index = OH.FI(d_src, OH.PG, "", False)

        ' set the style of the atom

        If (f_index.Length > 0) Then


            Dim myCode As String
            myCode = "RA=" & f_index

            myM.UnselectAll()
            myM.SelectFromSpec(myCode)
            ' The large view gets the threshold style, while the small view resets the same
            ' residue to the default style.
            If isLarge Then

                myM.SetAtomDisplayStyle(stylestr)
            Else
                myM.SetAtomDisplayStyle("AtomStyleDefault")
            End If
            myM.UnselectAll()


        End If


        ' 2. get a list of dynamic links
        Dim g_path As OH.LH

        If (isLarge) Then
            ' The large and small views read their related links from different paths, D and
            ' E, resolved by OH.YH.
            g_path = OH.LH.D
        Else
            g_path = OH.LH.E
        End If

        Dim RLNodes As Xml.XmlNodeList
        RLNodes = theNode.SelectNodes(OH.YH(g_path))

        If (RLNodes IsNot Nothing) Then

            If (RLNodes.Count > 0) Then

                ' 3. set up a new rl handler
                Dim myHandler As OE


                ' This handler is registered with the parent through NE.RB. It is not kept in
                ' myRLHandler, so ReleaseResources does not call I() on it.
                myHandler = New OE(RLNodes)

                ' 4. register the handler with the parent

                NE.RB(myHandler, Me.Parent)

            End If

        End If

        If (fitToView) Then


            myM.FitToView()

        End If

    End Sub

    Public Sub ResetAtomStyle(ByVal theNode As Xml.XmlNode)

        Dim myCode As String
        Dim myIndex As String

        ' collect all attributes
        Dim myAttributes As Xml.XmlAttributeCollection
        myAttributes = theNode.Attributes

        ' When the attribute is missing, myIndex is empty and the spec becomes just "RA=".
        myIndex = OH.FI(myAttributes, OH.PG, "", False)
        myCode = "RA=" & myIndex

        myM.UnselectAll()
        myM.SelectFromSpec(myCode)
        myM.SetAtomDisplayStyle("AtomStyleDefault")
        myM.UnselectAll()


    End Sub

#Region " clear distances "

    Public Sub ClearDistances()

        If (myM Is Nothing) Then Return


        myM.UnselectAll()

        'remove the monitors from the image

        myM.MonitorsRemove()

    End Sub


    Public Sub ShowDistance(ByVal theAttributes As Xml.XmlAttributeCollection, ByVal theMonomer1 As String, ByVal theMonomer2 As String)

        myM.UnselectAll()

        Dim myCode As String
        Dim myAtomID As String


        ' For example, monomer "12" with an atom attribute of "CA" gives "RA=12 AT=CA".
        ' Without the attribute, the spec stays "RA=12 " with its trailing space.
        myCode = "RA=" & theMonomer1 & " "
        myAtomID = OH.FI(theAttributes, OH.BG, "", False)

        If (myAtomID.Length > 0) Then

            myCode &= "AT=" & myAtomID

        End If


        Dim myCode2 As String

        myCode2 = "RA=" & theMonomer2 & " "
        myAtomID = OH.FI(theAttributes, OH.CG, "", False)

        If (myAtomID.Length > 0) Then

            myCode2 &= "AT=" & myAtomID

        End If


        ' 1. select the two atoms

        myM.SelectFromSpec(myCode)
        ' MonitorCreate is called only after both specs have been selected, one after the
        ' other.
        myM.SelectFromSpec(myCode2)

        myM.MonitorCreate("Dist")

        myM.UnselectAll()


    End Sub

    ''' <summary>
    ''' This works like ShowDistance, but the caller supplies both selection specs verbatim.
    ''' </summary>
    Public Sub ShowDistanceFromSpecs(ByVal theSpec1 As String, ByVal theSpec2 As String)

        myM.UnselectAll()
        ' 1. select the two atoms

        myM.SelectFromSpec(theSpec1)
        myM.SelectFromSpec(theSpec2)
        myM.MonitorCreate("Dist")

        myM.UnselectAll()


    End Sub


#End Region

    Private Sub Redraw()

        ' now, set the size of myM, so that it's zoomed to fit
        If (mySizeSource.IsEmpty) Then

            ' In fill mode the viewer keeps a margin of QG.A on every side. For example, with
            ' a margin of 1, a 150 by 35 control gives a viewer of 148 by 33 at (1, 1).
            Dim M As Integer

            M = QG.A
            ' use the control size as the current size

            myM.SetBounds(M, M, Me.Width - (2 * M), Me.Height - (2 * M))

        Else

            ' the size of the image refers to...
            Dim dispBounds As System.Drawing.Rectangle
            ' Only the size of this rectangle is used below. Its location does not affect the
            ' result.
            dispBounds = New Rectangle(Me.Location, Me.Size)

            ' scale the image to the largest size that fits dispBounds and maintains aspect ratio
            Dim dispSize As System.Drawing.Size
            dispSize = MG.ScaleToFit(mySizeSource, dispBounds.Size)

            ' offset the image inside dispBounds so that it looks nice
            Dim topLeft As System.Drawing.Point

            ' The offset is relative to this control, because myM.SetBounds works in this
            ' control's coordinates.
            topLeft = MG.GetAlignedLocation(dispSize, dispBounds.Size, myAlignment)


            ' set the final bounds
            myM.SetBounds(topLeft.X, topLeft.Y, dispSize.Width, dispSize.Height)

        End If


        ' now provision for repositioning of the details button
        If (myDetailsEnabled) Then

            ' set the new location for the details link label

            Dim lblWidth, lblHeight As Integer

            ' The label keeps its own size. Only its location changes, as
            ' BoundsSpecified.Location shows.
            lblWidth = myLinkLbl.Width
            lblHeight = myLinkLbl.Height

            Dim lblLeft, lblTop As Integer

            ' For example, a viewer Right of 148, a label width of 40 and MLeft of 10 give a
            ' label Left of 98.
            lblLeft = myM.Right - lblWidth - MLeft
            lblTop = myM.Bottom - lblHeight - MTop

            myLinkLbl.SetBounds(lblLeft, lblTop, 0, 0, BoundsSpecified.Location)

        End If

    End Sub

#End Region

#Region " Public Subs "

#Region " Init "

    ''' <summary>
    ''' The colours come from KG. The initial bounds use the same QG.A margin as Redraw's fill
    ''' mode.
    ''' </summary>
    Private Sub InitControl()

        myM.BackColor = KG.HeaderNavy
        myLinkLbl.BackColor = KG.DimTextColor

        myLinkLbl.DisabledLinkColor = KG.MarkerBlue
        myLinkLbl.LinkColor = KG.LightGrayBack
        myLinkLbl.VisitedLinkColor = KG.NeutralSilver

        Me.BackColor = KG.DefaultAccentColor

        Dim M As Integer

        M = QG.A
        myM.SetBounds(M, M, Me.Width - (2 * M), Me.Height - (2 * M))

        ' private vars
        myPath = ""
        myDetailsEnabled = False
        myAlignment = ContentAlignment.MiddleCenter


        ' An empty size starts the control in fill mode until SetFromElement supplies a size.
        mySizeSource = New Size

        myRLHandler = Nothing
        myHasRelatedLinks = False
        myNode = Nothing
        ' With the viewer's own context menu set to 0, the details link menu is the one this
        ' control offers.
        myM.EnableContextMenu = 0
    End Sub

#End Region

#Region " Set properties from element "

    ''' <summary>
    ''' This reads the node's attributes for alignment and details visibility. It loads
    ''' p_filename as given, without the base directory, and collects the node's related links.
    ''' </summary>
    Public Sub SetFromElement(ByVal p_filename As String, ByVal p_LIndex As String, ByVal p_Node As Xml.XmlNode, ByVal p_Size As Size)

        ' collect all attributes

        myNode = p_Node
        Dim d_src As Xml.XmlAttributeCollection
        d_src = p_Node.Attributes

        Dim sameAsLarge As Boolean
        sameAsLarge = OH.EI(d_src, OH.UD, True)
        ' The OH.UD attribute defaults to True when missing, and GF.MB then transforms that
        ' value.
        sameAsLarge = GF.ToggleShowSeriesNumbers(sameAsLarge)

        Dim thePos As Drawing.ContentAlignment
        thePos = OH.NI(d_src, Drawing.ContentAlignment.MiddleCenter)

        ' ContentAlignment has no member with value 0, so a 0 result keeps the previous
        ' alignment.
        If (thePos <> 0) Then
            myAlignment = thePos
        End If


        ' myPath is set here, but the SetSource call below passes False and so does not use
        ' it.
        myPath = p_LIndex

        If (p_filename.Length > 0) Then
            SetSource(p_filename, False)
        End If

        ' Mouse mode 2 corresponds to the "Select" item, mniMouse2, in the details menu.
        myM.Mouse = 2
        myM.GraphicsQuality = 2
        ' determine whether we are showing a link or not.
        myDetailsEnabled = sameAsLarge

        ' always show or hide the details link. 
        ' set the label visibility based on whether we found a 
        ' detailed image attribute or not.
        myLinkLbl.Visible = sameAsLarge

        ' The new size takes effect at the next Redraw, which happens on resize or through
        ' SetAlignment.
        mySizeSource = p_Size

        ' detect related links in the appropriate element
        Dim RLNodes As System.Xml.XmlNodeList
        ' With no matching nodes, myHasRelatedLinks and myRLHandler keep their previous
        ' values.
        RLNodes = p_Node.SelectNodes(OH.YH(OH.LH.A))
        If RLNodes IsNot Nothing Then
            If (RLNodes.Count > 0) Then
                myHasRelatedLinks = True
                myRLHandler = New OE(RLNodes)
            End If
        End If

    End Sub

#End Region

    Public Sub SetAlignment(ByVal the_alignment As ContentAlignment)

        ' Redraw runs immediately, unlike SetFromElement, which waits for a resize.
        myAlignment = the_alignment

        Redraw()


    End Sub

    Public Sub SetSource(ByVal p_path As String, _
                         ByVal p_useBaseDir As Boolean)

        If (p_useBaseDir) Then
            ' The base is joined by plain concatenation with no separator added. For example,
            ' "data\" and "a.mol" give "data\a.mol".
            p_path = GetPath() & p_path
        End If
        ' the source is passed in absolute
        p_path = ResolvePath(p_path)

        myM.Source = p_path

    End Sub

    Public Sub LoadFile(ByVal p_Path As String, _
                        ByVal p_UseBaseDir As Boolean)

        If (p_UseBaseDir) Then
            p_Path = GetPath() & p_Path
        End If

        ' the source is passed in absolute
        p_Path = ResolvePath(p_Path)

        myM.LoadNewFile(p_Path)

    End Sub

    Public Sub ImportFile(ByVal p_Path As String, _
                          ByVal p_UseBaseDir As Boolean)

        If (p_UseBaseDir) Then
            p_Path = GetPath() & p_Path
        End If

        ' the source is passed in absolute

        p_Path = ResolvePath(p_Path)

        myM.ImportFromFile(p_Path)

    End Sub

    Public Sub SaveFile(ByVal p_Path As String, _
                        ByVal p_Type As String, _
                        ByVal p_UseBaseDir As Boolean)

        If (p_UseBaseDir) Then
            p_Path = GetPath() & p_Path
        End If

        ' Unlike SetSource, LoadFile and ImportFile, the save path does not go through
        ' ResolvePath.
        myM.SaveToFile(p_Path, p_Type)

    End Sub

#End Region

#Region " Cleanup "

    Private Sub RaiseControlRemoved(ByVal theControl As System.Windows.Forms.Control)

        ' OnControlRemoved is called directly so that ControlRemoved listeners hear about the
        ' label's removal.
        Me.OnControlRemoved(New System.Windows.Forms.ControlEventArgs(theControl))

    End Sub

    ''' <summary>
    ''' Dispose calls this only while the control still has children. Afterwards myM is Nothing,
    ''' so only the methods that check for Nothing stay usable.
    ''' </summary>
    Public Sub ReleaseResources()

        myNode = Nothing
        HH.I()

        If (myRLHandler IsNot Nothing) Then
            myRLHandler.I()
            myRLHandler = Nothing
            myHasRelatedLinks = False
        End If

        ' The label is removed from Controls, announced through ControlRemoved, and disposed,
        ' in that order, before its field is cleared.
        myLinkLbl.Select()
        Me.Controls.Remove(myLinkLbl)
        Me.RaiseControlRemoved(myLinkLbl)
        myLinkLbl.Dispose()
        myLinkLbl = Nothing

        myM = Nothing
        myLinkLbl = Nothing
        myMediaMenu = Nothing
        mniLaunch = Nothing
        mniPositioningEnable = Nothing
        mniFit = Nothing
        mniMouse1 = Nothing
        mniMouse2 = Nothing
        mniMouse3 = Nothing
        mniMouse4 = Nothing
        mniMouse5 = Nothing
        mniMouse = Nothing
        mniSpin = Nothing
        mniSep01 = Nothing
        mniSep02 = Nothing

    End Sub

#End Region

End Class
