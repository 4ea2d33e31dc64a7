Imports System.Windows.Forms
Imports System.Windows.Forms.ContextMenu
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing
Imports System.Xml
Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.Settings.Template.XMLstr.mcXMLsettings


''' <summary>
''' Shows one picture in a bordered box. PopulateMediaItem reads caption, alignment and
''' auto-size settings from an XML node and loads the image file. PositionMediaItem then sizes
''' the picture with MG.ScaleToFit, places it by the alignment and pins the caption link
''' near the picture's lower-right corner. Positioning runs on every Resize and on
''' PositionMediaItemWithinBox, never during loading. CleanIt runs from Dispose and releases the
''' image and child references, after which the Resize handler does nothing.
''' </summary>
Public Class JD

    ''' <summary>
    ''' Gap in pixels kept between the caption link and the picture's bottom and right edges;
    ''' see PositionMediaItem.
    ''' </summary>
    Private myVerticalLeading As Integer = 10
    Private myHorizontalLeading As Integer = 10
    Private myAlignment As System.Drawing.ContentAlignment
    Private myCaptionEnabled As Boolean 'Caption not enabled by default, open dialog box must explicitly enable
    ''' <summary>
    ''' When True, every Resize forces the control to the image's pixel size before positioning.
    ''' </summary>
    Private myIsAutoSize As Boolean
    ''' <summary>
    ''' Path of the loaded image, handed to cmcFiles.UC by the Launch item; empty
    ''' until PopulateMediaItem succeeds.
    ''' </summary>
    Private myImagePath As String

    Private myNode As System.Xml.XmlNode


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, since it styles and sizes the child controls that
        ' call creates.
        InitializeCustomStuff()

    End Sub

    Public Function objNode() As System.Xml.XmlNode
        Return myNode
    End Function

    ''' <summary>
    ''' Applies the shared palette colours and insets the picture by the global border on every
    ''' side; with a border of 1 the designer's 150 by 112 control gives a 148 by 110 picture at
    ''' (1, 1).
    ''' </summary>
    Private Sub InitializeCustomStuff()
        '===================================================
        myP.BackColor = KG.HeaderNavy
        myLinkLbl.BackColor = KG.DimTextColor

        myLinkLbl.DisabledLinkColor = KG.MarkerBlue
        myLinkLbl.LinkColor = KG.LightGrayBack
        myLinkLbl.VisitedLinkColor = KG.NeutralSilver
        Me.BackColor = KG.DefaultAccentColor
        '===================================================
        Dim tmpBorder As Integer = QG.A
        '===================================================
        myP.SetBounds(tmpBorder, tmpBorder, (CInt(Me.Width - (2 * tmpBorder))), (CInt(Me.Height - (2 * tmpBorder))))        'size of picture
        '===================================================
        myCaptionEnabled = False
        myIsAutoSize = False
        myAlignment = Drawing.ContentAlignment.MiddleCenter
        myImagePath = ""
        myNode = Nothing

    End Sub

    ''' <summary>
    ''' If opening the file throws, myNode and the alignment have already changed while the
    ''' image, path, auto-size and caption state keep their old values.
    ''' </summary>
    Public Sub PopulateMediaItem(ByVal fullImagePath As String, ByVal aNode As System.Xml.XmlNode)

        Me.myNode = aNode
        Dim tmpAlignment As Drawing.ContentAlignment
        Dim tmpIsAutoSize As Boolean
        Dim tmpCaptionEnabled As Boolean
        Dim tmpAttributes As System.Xml.XmlAttributeCollection = aNode.Attributes
        ' The caption defaults to True when the attribute is absent, and mcCaptionAllowed then
        ' has the final say.
        tmpCaptionEnabled = OH.EI(tmpAttributes, OH.UD, True)
        tmpCaptionEnabled = GF.ToggleShowSeriesNumbers(tmpCaptionEnabled)
        tmpAlignment = OH.NI(tmpAttributes, Drawing.ContentAlignment.MiddleCenter)
        tmpIsAutoSize = OH.EI(tmpAttributes, OH.VD, False)

        ' A zero alignment value keeps the alignment already held.
        If Not (tmpAlignment = Nothing) Then
            myAlignment = tmpAlignment
        End If

        ' The image keeps its in-memory stream for its lifetime, and the file is not held open.
        Dim tmpOldImage As System.Drawing.Image = Me.myP.Image
        Me.myP.Image = System.Drawing.Bitmap.FromStream(New MemoryStream(File.ReadAllBytes(fullImagePath)))
        If tmpOldImage IsNot Nothing Then tmpOldImage.Dispose()

        myImagePath = fullImagePath
        myIsAutoSize = tmpIsAutoSize

        ' Stretching works because PositionMediaItem sets the box to the fitted image size, so
        ' the image fills it exactly; the layout updates on the next Resize or
        ' PositionMediaItemWithinBox.
        Me.myP.SizeMode = PictureBoxSizeMode.StretchImage

        myCaptionEnabled = tmpCaptionEnabled
        Me.myLinkLbl.Visible = tmpCaptionEnabled
    End Sub

    Public Sub PositionMediaItemWithinBox(ByVal imageAlignment As Drawing.ContentAlignment)

        myAlignment = imageAlignment
        Me.PositionMediaItem()

    End Sub

    Private Sub PositionMediaItem()

        Dim newPicLocation As Drawing.Point
        Dim containerRect As New Rectangle(Me.Location, Me.Size)
        ' Requires a loaded image; the Resize handler checks this before calling.
        Dim adjImageSize As Drawing.Size = MG.ScaleToFit(Me.myP.Image.Size, containerRect.Size)
        newPicLocation = MG.GetAlignedLocation(adjImageSize, containerRect.Size, Me.myAlignment)
        Me.myP.SetBounds(newPicLocation.X, newPicLocation.Y, adjImageSize.Width, adjImageSize.Height)

        If myCaptionEnabled Then
            Dim tmp1 As Integer = Me.myLinkLbl.Width
            Dim tmpHeight As Integer = Me.myLinkLbl.Height
            ' Keeps the link 10 pixels in from the picture's lower-right corner: a picture
            ' ending at (148, 110) with the 40 by 18 link puts the link at (98, 82).
            Dim tmpX As Integer = CInt(Me.myP.Right - tmp1) - myHorizontalLeading
            Dim tmpY As Integer = CInt(Me.myP.Bottom - tmpHeight) - myVerticalLeading
            ' Only Location is applied, so the zero width and height are ignored.
            Me.myLinkLbl.SetBounds(tmpX, tmpY, 0, 0, (BoundsSpecified.Location))
        End If

    End Sub


    Private Sub myLinkLbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles myLinkLbl.LinkClicked
        ' Launch and auto-positioning are greyed out each time the menu opens from the link,
        ' leaving Info usable.
        mniPositioningEnable.Enabled = False
        mniLaunch.Enabled = False
        myMediaMenu.Show(Me, Me.myLinkLbl.Bounds.Location)
    End Sub

#Region " PopMenus   "

    Private Sub launchItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniLaunch.Click
        cmcFiles.UC(myImagePath)
    End Sub

    Private Sub enableSyncMenu_clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniPositioningEnable.Click
        HH.E(Me)
    End Sub

    Private Sub infoItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniInfo.Click
        Dim m As String = "Box Name          : .. manually entered in assign media templet part"
        m += vbCrLf
        m += "General:" & vbCrLf
        m = m + "    location/size: " + Me.Location.ToString + Me.Size.ToString
        m += vbCrLf
        m += "Picture Box:" & vbCrLf
        m = m + "    SizeMode:" + Me.myP.SizeMode.ToString
        If Me.myP.Image IsNot Nothing Then
            m = m + "    location/size: " + Me.myP.Image.Size.ToString
        End If

        Dim tmp As MsgBoxResult = MsgBox(m, MsgBoxStyle.OkOnly, "INFO")
    End Sub

#End Region

    ''' <summary>
    ''' Runs from Dispose; once myP is Nothing the Resize handler exits at once.
    ''' </summary>
    Public Sub CleanIt()
        Me.myNode = Nothing

        HH.I()

        If Me.myP IsNot Nothing Then
            If Not Me.myP.Image Is Nothing Then
                Me.myP.Image.Dispose()
                Me.myP.Image = Nothing
            End If
        End If

        Me.myP = Nothing
        Me.myLinkLbl = Nothing
        Me.myMediaMenu = Nothing
        Me.mniLaunch = Nothing
        Me.mniPositioningEnable = Nothing
        Me.mniInfo = Nothing
        Me.mniSep01 = Nothing
        Me.mniSep02 = Nothing
    End Sub

    Private Sub myPhotoB2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If Me.myP Is Nothing Then Exit Sub
        If Me.myP.Image Is Nothing Then Exit Sub
        ' Setting Width or Height raises Resize again; the inequality check stops the nested
        ' calls once the control matches the image.
        If myIsAutoSize Then
            Dim w As Integer = Me.myP.Image.Width
            Dim h As Integer = Me.myP.Image.Height
            If (Me.Width <> w) Or (Me.Height <> h) Then
                Me.Width = w
                Me.Height = h
            End If
        End If

        Me.PositionMediaItem()
    End Sub

End Class
