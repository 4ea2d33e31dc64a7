#Region " Imports directives "

Imports System.IO
Imports System.Xml
Imports Telsavex.mc.mcGlobals

#End Region

''' <summary>
''' Hosts one f_in_box player and a caption link label; a BuildMedia overload configures the player,
''' Update2Align lays it out on every resize, and FreeRessources tears it down when Dispose runs
''' with disposing set to True.
''' </summary>
Public Class GD : Inherits UserControl

    ''' <summary>
    ''' The third argument is the OE built from the media node's embedded script nodes, so handlers
    ''' get the command together with those scripts.
    ''' </summary>
    Public Delegate Sub ScriptableMessageHandler(ByVal strCommand As String, ByVal strArgs As String, ByVal activeScripts As OE)

    ''' <summary>
    ''' Raised only while isEmbededScriptsOK is True, from either media_OnFSCommand overload.
    ''' </summary>
    Public Event OnScriptableMessage As ScriptableMessageHandler

#Region " Components declaration "

#Region " myF1_inBox [ member ] "
    ''' <summary>myF1_inBox: the F_in_Box player's reference</summary>
    Friend WithEvents myF1_inBox As f_in_box__lib.f_in_box__control

#End Region

#End Region

#Region " General declaration "

    ''' <summary>
    ''' Shared by all instances: the first control loads it from the file named by cmcFiles.DD, and
    ''' later controls reuse it. If that load fails it stays Nothing, and the next instance tries
    ''' the load again.
    ''' </summary>
    Private Shared _codeRef As f_in_box__lib.AxCode = Nothing

    ''' <summary>
    ''' Pixel gaps between the caption label and the player's bottom-right corner, applied in
    ''' Update2Align.
    ''' </summary>
    Private captionMarginBottom As Integer = 10
    Private captionMarginRight As Integer = 10
    ''' <summary>
    ''' Passed to MG.GetAlignedLocation to place the player inside this control, only when contentSize is not empty.
    ''' </summary>
    Private contentAlign As ContentAlignment
    ''' <summary>
    ''' An empty Size (0,0) makes Update2Align fill the control minus the QG.A margin; any other
    ''' value goes to MG.ScaleToFit with the control size to get the player size.
    ''' </summary>
    Private contentSize As Size
    ''' <summary>
    ''' When True, Update2Align moves the link label to the player's corner; it is always set from
    ''' the same value as the label's visibility.
    ''' </summary>
    Private isCaptionOK As Boolean
    ''' <summary>
    ''' Each flag is set True only together with a new OE in its paired field, and FreeRessources
    ''' clears both together.
    ''' </summary>
    Private isEmbededScriptsOK As Boolean
    Private embedScriptsLnk As OE
    Private isAssocScriptsOK As Boolean
    Private assocScriptsLnk As OE
    ''' <summary>
    ''' Last node given to the XML BuildMedia overload; the path-only overload and FreeRessources
    ''' reset it to Nothing.
    ''' </summary>
    Private nodeMedia As XmlNode

#End Region

#Region " Constructors "

    ''' <summary>
    ''' InitializeComponent must run first, because it creates myLinkLbl, which AllocateRessources
    ''' then colors.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' - initialize component - 
        InitializeComponent()
        ' now allocate basic ressources for object
        AllocateRessources()

    End Sub

#End Region

#Region " Properties "

#Region " > Public "

    ''' <summary>
    ''' Returns Nothing until the XML overload of BuildMedia has run, and again after the path-only
    ''' overload or FreeRessources.
    ''' </summary>
    Public Function GetNodeMedia() As XmlNode
        Return Me.nodeMedia
    End Function

    Public Function GetAssocScripts() As OE
        Return Me.assocScriptsLnk
    End Function

    Public Function HasAssocScripts() As Boolean
        Return Me.isAssocScriptsOK
    End Function

    Public Function HasEmbeddedScripts() As Boolean
        Return Me.isEmbededScriptsOK
    End Function

    ''' <summary>
    ''' The player's offset inside this control is added to this control's Left and Top; a control
    ''' at (100,50) whose player sits at (10,10) with size 280x280 gives (110,60,280,280).
    ''' </summary>
    Public Function GetMediaBounds() As Rectangle
        Dim mediaHeight, mediaWidth As Integer
        Dim x As Integer = Me.Left + myF1_inBox.Left
        Dim y As Integer = Me.Top + myF1_inBox.Top
        mediaWidth = myF1_inBox.Width
        mediaHeight = myF1_inBox.Height
        Dim mediaRect As Rectangle = New Rectangle(x, y, mediaWidth, mediaHeight)
        Return mediaRect
    End Function

#End Region

#End Region

#Region " Creation [ member ] "

    ''' <summary>
    ''' Called once from the constructor. It colors the label and control, loads the shared player
    ''' code if needed, creates this instance's player inset by QG.A on each side, and resets all
    ''' layout and script state.
    ''' </summary>
    Private Sub AllocateRessources()
        Dim nMargin As Integer

        With Me
            myLinkLbl.BackColor = KG.DimTextColor
            myLinkLbl.DisabledLinkColor = KG.MarkerBlue
            myLinkLbl.LinkColor = KG.LightGrayBack
            myLinkLbl.VisitedLinkColor = KG.NeutralSilver
            .BackColor = KG.DefaultAccentColor
        End With

        ' A load failure is shown in a message box and not rethrown, so construction continues
        ' with _codeRef still Nothing.
        If _codeRef Is Nothing Then
            Dim strErr As String
            Dim strDat As String = ""
            Dim fs As System.IO.FileStream = Nothing
            Try
                strDat = cmcFiles.DD()
                fs = New System.IO.FileStream(strDat, IO.FileMode.Open, IO.FileAccess.Read)
                _codeRef = New f_in_box__lib.AxCode(fs)
            Catch nax As UnauthorizedAccessException
                strErr = EM.C(12382) & strDat & EM.C(12415) & nax.ToString
                Dim dr As DialogResult = MessageBox.Show(strErr, EM.C(6409))
            Catch ex As Exception
                strErr = EM.C(12382) & strDat & EM.C(12415) & ex.ToString
                Dim dr As DialogResult = MessageBox.Show(strErr, EM.C(6409))
            Finally
                If fs IsNot Nothing Then
                    fs.Close()
                End If
            End Try
        End If

        ' Every instance gets its own player, all built from the one shared _codeRef.
        myF1_inBox = New f_in_box__lib.f_in_box__control(_codeRef)
        myF1_inBox.Location = New Point(1, 1)
        myF1_inBox.Name = EM.C(12426)
        myF1_inBox.Size = New Size(150, 150)
        Me.Controls.Add(myF1_inBox)
        nMargin = QG.A
        ' With a margin m the player is inset m pixels on every side; with m = 5 in the 300x300
        ' designer size it sits at (5,5) with size 290x290.
        myF1_inBox.SetBounds(nMargin, nMargin, Me.Width - (2 * nMargin), Me.Height - (2 * nMargin))
        ' config. media behavior and context
        myF1_inBox.StandardMenu = False
        myF1_inBox.Context = EM.C(12447)

        ' With this reset, a control that has had no BuildMedia call lays out in fill mode, shows
        ' no caption and forwards no scripts.
        Me.isCaptionOK = False
        Me.contentAlign = ContentAlignment.MiddleCenter
        Me.contentSize = New Size
        Me.isEmbededScriptsOK = False
        Me.assocScriptsLnk = Nothing
        Me.isAssocScriptsOK = False
        Me.nodeMedia = Nothing

    End Sub

    ''' <summary>
    ''' nodeMedia must not be Nothing, since its Attributes are read without a check. The movie is
    ''' loaded before the loop, caption and size state is applied; hostSize later drives the player
    ''' size through MG.ScaleToFit.
    ''' </summary>
    Public Sub BuildMedia( _
    ByVal mediaId As String, _
    ByVal nodeMedia As XmlNode, _
    ByVal hostSize As Size _
    )

        ' XML backup
        Me.nodeMedia = nodeMedia

        ' properties
        Dim alignment As ContentAlignment
        Dim nodeAttrs As XmlAttributeCollection, fxLoop As Boolean
        Dim xmlPlayLoop As Boolean
        Dim xmlScriptNodes As XmlNodeList

        nodeAttrs = nodeMedia.Attributes
        ' fxLoop is read with a default of True and passed through GF.MB; the result drives
        ' caption visibility, while looping comes from xmlPlayLoop.
        fxLoop = OH.EI(nodeAttrs, OH.UD, True)
        fxLoop = GF.ToggleShowSeriesNumbers(fxLoop)
        xmlPlayLoop = OH.EI(nodeAttrs, OH.YD, False)

        ' align
        alignment = OH.NI(nodeAttrs, _
            ContentAlignment.MiddleCenter)

        ' behavior /context

        BuildMediaFile(mediaId)

        ' loop
        If (xmlPlayLoop = True) Then
            myF1_inBox.FlashProperty_Loop = True
        Else
            ' A movie that does not loop is also stopped right after loading, so it waits for
            ' Play, GotoFrame or JumpToFrame.
            myF1_inBox.FlashProperty_Loop = False
            myF1_inBox.FlashProperty_Playing = False
        End If

        ' Set after the movie is loaded, so it applies to the loaded movie.
        Me.bgColor(EM.C(12520))

        ' set
        contentAlign = alignment
        ' The stored state is not laid out here; it takes effect on the next Resize or
        ' SetContentAlignment call.
        isCaptionOK = fxLoop
        myLinkLbl.Visible = fxLoop
        contentSize = hostSize

        ' The flags only ever turn True here, so a node without such scripts leaves any earlier
        ' link and flag as they were.
        xmlScriptNodes = nodeMedia.SelectNodes(OH.YH(OH.LH.A))
        If (xmlScriptNodes IsNot Nothing) Then
            If (xmlScriptNodes.Count > 0) Then
                Me.isAssocScriptsOK = True
                Me.assocScriptsLnk = New OE(xmlScriptNodes)
            End If
        End If

        ' This is the OE that OnScriptableMessage hands to its handlers.
        xmlScriptNodes = nodeMedia.SelectNodes(OH.YH(OH.LH.I))
        If (xmlScriptNodes IsNot Nothing) Then
            If (xmlScriptNodes.Count > 0) Then
                Me.isEmbededScriptsOK = True
                Me.embedScriptsLnk = New OE(xmlScriptNodes)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets Movie directly, without filesEvaluation, stopped and not looping. It clears nodeMedia
    ''' and sets an empty contentSize so the next layout fills the control; script links are left
    ''' unchanged.
    ''' </summary>
    Public Sub BuildMedia( _
    ByVal mediaId As String _
    )

        Dim alignment As ContentAlignment
        Dim az As Size = New Size(0, 0)

        ' XML backup
        Me.nodeMedia = Nothing
        Dim fxLoop As Boolean = False

        ' Caption visibility here comes from GF.ToggleShowSeriesNumbers(False).
        fxLoop = GF.ToggleShowSeriesNumbers(fxLoop)

        alignment = ContentAlignment.MiddleCenter

        myF1_inBox.FlashProperty_Movie = mediaId

        myF1_inBox.FlashProperty_Loop = False
        myF1_inBox.FlashProperty_Playing = False

        ' set
        contentAlign = alignment
        isCaptionOK = fxLoop
        myLinkLbl.Visible = fxLoop
        contentSize = az

    End Sub

    ''' <summary>
    ''' A Nothing or empty list leaves the previous embedded-script state unchanged.
    ''' </summary>
    Public Sub BuildMedia(ByVal xmlMediaNodes As XmlNodeList)

        If xmlMediaNodes IsNot Nothing Then
            If (xmlMediaNodes.Count > 0) Then
                Me.isEmbededScriptsOK = True
                Me.embedScriptsLnk = New OE(xmlMediaNodes)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike BuildMedia, this re-lays out at once.
    ''' </summary>
    Public Sub SetContentAlignment(ByVal param As ContentAlignment)
        ' Set the content alignment
        Me.contentAlign = param
        Update2Align()

    End Sub

    ''' <summary>
    ''' The player bounds are set first, because the caption position is computed from the player's
    ''' final Right and Bottom.
    ''' </summary>
    Private Sub Update2Align()
        ' next to the load you can reaalign the media if any change
        ' based on the same container /  or not
        ' then reset the resolution / scaling and positioning of container
        If Me.contentSize.IsEmpty = True Then
            Dim nMargin As Integer = QG.A
            myF1_inBox.SetBounds(nMargin, nMargin, Me.Width - (2 * nMargin), Me.Height - (2 * nMargin))

        Else
            ' Only rectContainer.Size reaches MG.ScaleToFit and MG.GetAlignedLocation, so capPos is used directly as a
            ' position inside this control.
            Dim rectContainer As Rectangle = New Rectangle(Me.Location, Me.Size)

            Dim capPos As Point
            Dim clientSize As Size

            clientSize = MG.ScaleToFit(contentSize, _
                rectContainer.Size)
            capPos = MG.GetAlignedLocation(clientSize, rectContainer.Size, Me.contentAlign)


            myF1_inBox.SetBounds(capPos.X, capPos.Y, clientSize.Width, clientSize.Height)
        End If
        ' then if txt on

        ' wr need to define also caption pos if change coz align change

        If Me.isCaptionOK = True Then

            Dim captrue As Integer
            Dim captrue2 As Integer

            captrue = Me.myLinkLbl.Width
            captrue2 = Me.myLinkLbl.Height

            ' With the player's Right and Bottom at 295, a 40x18 label and margins of 10, the
            ' label goes to (245,267).
            Dim x As Integer = myF1_inBox.Right - captrue - captionMarginRight
            Dim y As Integer = myF1_inBox.Bottom - captrue2 - captionMarginBottom

            ' BoundsSpecified.Location keeps the label's size, so the zero width and height are
            ' ignored. BringToFront keeps the label above the player it overlaps.
            myLinkLbl.SetBounds(x, y, 0, 0, BoundsSpecified.Location)
            myLinkLbl.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Only used by the XML overload of BuildMedia; the path-only overload bypasses it.
    ''' </summary>
    Private Sub BuildMediaFile(ByVal movieFile As String)
        filesEvaluation(movieFile)
    End Sub

    ''' <summary>
    ''' An address starting with the EM.C(12542) prefix goes to the player unchanged. If a sibling
    ''' file with the EM.C(12535) extension exists, GG.Y supplies a path or a stream. In every other
    ''' case the path is set directly.
    ''' </summary>
    Private Sub filesEvaluation(ByVal movieFile As String)

        ' resize into the swf path
        ' httpref : no extension : so see in the swf part
        ' filename present : check its ext
        ' filename not present : take its extension
        ' if ext is swf : ok
        ' if ext is txt /xml etc check if valid filename
        ' if valide filename ok
        ' if not just search for the same filename with right ext
        ' if not ok error file open
        ' if ext ok but filename not ok same

        ' return exact filename for the vistream modif
        ' original file accesss
        Dim mediaPath As String = movieFile
        Dim valid As Boolean
        Dim httpPfx As Boolean
        Dim checkFs As String = movieFile
        checkFs = System.IO.Path.ChangeExtension(movieFile, EM.C(12535))

        ' Lowercasing first makes the prefix match regardless of case.
        httpPfx = movieFile.ToLower.StartsWith(EM.C(12542))
        valid = Not (httpPfx) And System.IO.File.Exists(movieFile)

        ' fileOK is tested before valid, so the GG.Y route wins whenever the sibling file exists,
        ' even if movieFile itself exists.
        Dim fileOK As Boolean = Not (httpPfx) And System.IO.File.Exists(checkFs)

        If (httpPfx) Then
            ' url have to be resolved into the control
            myF1_inBox.FlashProperty_Movie = mediaPath
        ElseIf (fileOK = True) Then
            Dim fsHandler As DC
            Dim fsManager As FG = FG.A
            fsHandler = fsManager.VJ()
            Dim mediaStream As System.IO.Stream
            Dim ccm As String = fsHandler.TB()
            Dim srcFile As String = movieFile

            ' A non-blank mediaPath after this call takes precedence; the returned stream is used
            ' only when mediaPath is blank.
            mediaStream = GG.Y(srcFile, mediaPath, ccm)

            If (mediaPath.Trim.Length > 0) Then
                myF1_inBox.FlashProperty_Movie = mediaPath
            ElseIf (mediaStream IsNot Nothing) Then
                ' The stream is closed as soon as PutMovieFromStream returns, so the player must
                ' have read it by then.
                myF1_inBox.PutMovieFromStream(mediaStream)
                mediaStream.Close()
                mediaStream = Nothing
            Else
                ' no file in : should never happen
                Dim dummyToClean As String = movieFile
                checkFs = System.IO.Path.ChangeExtension(movieFile, EM.C(12535))
            End If

        ElseIf (valid = True) Then
            ' valid filename, assume you have the right ext
            myF1_inBox.FlashProperty_Movie = mediaPath
        Else
            ' A local path that does not exist is still passed to the player unchanged.
            myF1_inBox.FlashProperty_Movie = mediaPath

        End If

    End Sub

    ' Mc Menu Event / functions
    ' -------------------------

    Private Sub ShowMcMenu(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles myLinkLbl.LinkClicked
        ' These two items are disabled each time the menu opens, so only Rename and Info can be
        ' picked. The menu opens at the label's location inside this control.
        mniPositioningEnable.Enabled = False
        mniLaunch.Enabled = False

        myMediaMenu.Show(Me, myLinkLbl.Bounds.Location)

    End Sub

    ''' <summary>
    ''' Every EM.C(12553) occurrence in the current Movie path is replaced with EM.C(12562), and the
    ''' result goes to cmcFiles.UC.
    ''' </summary>
    Private Sub LaunchExcal(ByVal sender As Object, ByVal e As EventArgs) Handles mniLaunch.Click

        ' mc call / and file spec manager
        ' send call script : execute application / file
        Dim szDown As String = myF1_inBox.FlashProperty_Movie
        szDown = szDown.Replace(EM.C(12553), EM.C(12562))
        ' send media call
        cmcFiles.UC(szDown)


    End Sub

    ''' <summary>
    ''' Hands this control to HH.E.
    ''' </summary>
    Private Sub SetPosMngr(ByVal sender As Object, ByVal e As EventArgs) Handles mniPositioningEnable.Click
        ' embed event fired
        HH.E(Me)

    End Sub

    ''' <summary>
    ''' The prompt's default is the movie's base name. Moving the movie file and its companion (the
    ''' same path with EM.C(12553) replaced by EM.C(12562)) happens only when the target is free and
    ''' the companion exists; otherwise a message is shown and nothing moves.
    ''' </summary>
    Private Sub RenameMediaFile(ByVal sender As Object, ByVal e As EventArgs) Handles mniRename.Click
        Dim movieFileName As New IO.FileInfo(myF1_inBox.FlashProperty_Movie)
        Dim strTitle As String = EM.C(12571)
        Dim strDefault As String = ""
        Dim strPrompt As String = ""
        strPrompt &= EM.C(12594)
        strPrompt &= EM.C(9740)
        strPrompt = strPrompt & EM.C(12641) & movieFileName.Name & EM.C(9603)
        strPrompt &= EM.C(12664)

        strDefault = IO.Path.GetFileNameWithoutExtension(movieFileName.FullName)
        Dim ns As String = InputBox(strPrompt, strTitle, strDefault)
        ' InputBox returns an empty string on Cancel, so Cancel and a blank reply both do nothing.
        If (ns.Length > 0) Then
            ' Remplace ext
            ' Copy fic
            ' Delete swf fic
            ' copy name to clip

            Dim strPath As String = movieFileName.FullName
            Dim strFolder As String = IO.Path.GetDirectoryName(strPath)
            Dim strDestName As String = ns & EM.C(12553)
            Dim strTarget As String = strFolder & IO.Path.DirectorySeparatorChar & strDestName

            If (IO.File.Exists(strTarget)) Then
                Dim res As MsgBoxResult = MsgBox(EM.C(12681) & strDestName, MsgBoxStyle.OkOnly, EM.C(12718))
            Else
                ' Replace acts on every occurrence in the path, not just the extension.
                Dim _down As String = strPath.Replace(EM.C(12553), EM.C(12562))
                Dim _up As String = strTarget.Replace(EM.C(12553), EM.C(12562))

                If (IO.File.Exists(_down)) Then
                    ' The movie file moves first, then its companion. Afterwards only the new file
                    ' name, without its folder, is put on the clipboard.
                    IO.File.Move(strPath, strTarget)
                    IO.File.Move(_down, _up)
                    System.Windows.Forms.Clipboard.SetDataObject(IO.Path.GetFileName(strTarget))
                Else
                    Dim res As MsgBoxResult = MsgBox(EM.C(12757) & _down, MsgBoxStyle.OkOnly, EM.C(12784))
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports the file name and byte length, then this control's location and size. FileInfo
    ''' throws ArgumentException for an empty or malformed path, and that gets its own message with
    ''' the parameter name; any other failure, such as a missing file when Length is read, goes to
    ''' the general catch.
    ''' </summary>
    Private Sub Info(ByVal sender As Object, ByVal e As EventArgs) Handles mniInfo.Click
        Try

            Dim movieFileName As New IO.FileInfo(myF1_inBox.FlashProperty_Movie)
            Dim strInfo As String

            strInfo = ""
            strInfo &= EM.C(12833)
            strInfo &= EM.C(12862) & movieFileName.Name
            strInfo &= EM.C(12893) & movieFileName.Length & EM.C(12924)

            strInfo &= EM.C(12937)

            strInfo &= EM.C(12940)
            strInfo = strInfo & _
                 EM.C(12973) & _
                 Me.Location.ToString() & _
                 EM.C(12982) & _
                 Me.Size.ToString()

            strInfo &= EM.C(12937)

            MsgBox(strInfo.TrimStart(), MsgBoxStyle.OkOnly, EM.C(12989))

        Catch ax As ArgumentException
            Dim errTitle As String = EM.C(6409)
            Dim errTxt As String = ""
            errTxt &= EM.C(13010) & ax.ParamName & EM.C(9740)
            errTxt &= EM.C(13033) & ax.Message & EM.C(9740)
            errTxt &= EM.C(13052) & myF1_inBox.FlashProperty_Movie & EM.C(9740)
            errTxt &= EM.C(9740)
            MessageBox.Show(errTxt, errTitle)
        Catch ex As Exception
            Dim errTitle As String = EM.C(6409)
            Dim errTxt As String = EM.C(13067) + ex.ToString
            Dim dr As DialogResult = MessageBox.Show(errTxt, errTitle)
        End Try
    End Sub

#Region " media script pass / callback   [ member ] "
    ''' <summary>
    ''' Forwards the player's command and arguments unchanged; they are dropped when no embedded
    ''' scripts were attached.
    ''' </summary>
    Private Sub media_OnFSCommand(ByVal sender As Object, _
    ByVal strCommand As String, _
    ByVal strArgs As String) Handles myF1_inBox.OnFSCommand
        ' catch the mesage from the media
        If (Me.isEmbededScriptsOK) Then
            RaiseEvent OnScriptableMessage(strCommand, strArgs, Me.embedScriptsLnk)

        End If

    End Sub

    ' Overlad the event for invoke from other callback evt (ActiveX, NetScape ) - otherwise
    ' move the media event management to this module
    Public Sub media_OnFSCommand(ByVal strCommand As String, _
    ByVal strArgs As String)

        ' Lets other callers inject a command into the same path, with the same check.
        If (Me.isEmbededScriptsOK) Then
            RaiseEvent OnScriptableMessage(strCommand, strArgs, Me.embedScriptsLnk)
        End If

    End Sub

#End Region

#Region " native flash control communication - basically high level emulated function  [ member ] "

    ''' <summary>
    ''' Thin wrappers over the player; GotoFrame and JumpToFrame both call FlashMethod_GotoFrame.
    ''' </summary>
    Public Function GetVariable(ByVal varName As String) As String

        Return myF1_inBox.FlashMethod_GetVariable(varName)
    End Function

    Public Sub SetVariable(ByVal varName As String, ByVal varValue As String)
        myF1_inBox.FlashMethod_SetVariable(varName, varValue)
    End Sub

    Public Sub GotoFrame(ByVal frame As Integer)
        Me.myF1_inBox.FlashMethod_GotoFrame(frame)
    End Sub

    Public Sub Play()
        Me.myF1_inBox.FlashMethod_Play()
    End Sub

#End Region

#Region " native flash control communication - basically high level emulated property automation    [ member ] "

    ''' <summary>
    ''' The string is passed to the player as is.
    ''' </summary>
    Public Sub bgColor(ByVal param As String)
        myF1_inBox.FlashProperty_BGColor = param
    End Sub

    Public Sub flashVars(ByVal param As String)
        myF1_inBox.FlashProperty_FlashVars = param
    End Sub

    Public Sub scaleMode(ByVal param As Integer)
        myF1_inBox.FlashProperty_ScaleMode = param
    End Sub

    Public Sub JumpToFrame(ByVal frame As Integer)
        myF1_inBox.FlashMethod_GotoFrame(frame)
    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent sets Size before the player exists, and FreeRessources later sets it to
    ''' Nothing; this check skips layout in both cases.
    ''' </summary>
    Private Sub FormResized(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If (Me.myF1_inBox Is Nothing) Then
            Exit Sub
        End If

        Update2Align()
    End Sub

    ''' <summary>
    ''' Raises ControlRemoved through OnControlRemoved so listeners on this control see the label
    ''' leave.
    ''' </summary>
    Private Sub DispatchControl(ByVal i As System.Windows.Forms.Control)
        Me.OnControlRemoved(New System.Windows.Forms.ControlEventArgs(i))
    End Sub

    Public Sub FreeRessources()
        ' ********************************
        ' This member has to be triggered
        ' by the document manager (Dispose)
        ' so basically release example each
        ' level pic/hgroup/vgroup/text/media
        ' resource must be well correctly
        ' clean
        ' ********************************

        Me.nodeMedia = Nothing
        HH.I()

        If Me.assocScriptsLnk IsNot Nothing Then
            Me.assocScriptsLnk.I()
            Me.assocScriptsLnk = Nothing
            Me.isAssocScriptsOK = False
        End If
        If Me.embedScriptsLnk IsNot Nothing Then
            Me.embedScriptsLnk.I()
            Me.embedScriptsLnk = Nothing
            Me.isEmbededScriptsOK = False
        End If

        ' cleaning
        Me.myLinkLbl.Select()
        ' The label is removed from Controls before it is disposed, so this control holds no
        ' reference to a disposed child.
        Me.Controls.Remove(Me.myLinkLbl)
        DispatchControl(Me.myLinkLbl)
        Me.myLinkLbl.Dispose()
        Me.myLinkLbl = Nothing
        Me.myF1_inBox.Dispose()
        Me.myF1_inBox = Nothing
        Me.myLinkLbl = Nothing
        Me.myMediaMenu = Nothing
        Me.mniLaunch = Nothing
        Me.mniPositioningEnable = Nothing

    End Sub

#End Region

End Class
