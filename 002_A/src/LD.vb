Option Strict On
Option Explicit On


Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.Settings.Template.XMLstr.mcXMLsettings


''' <summary>
''' Plays an item's Ogg sound through the shared RSPOGGVorbis player and mirrors player state on
''' FG's voice button and its two voice timers (update and play). mcPlayMedia stops any current
''' sound and builds the item's path with CreateItemPath. It checks that an .ogg exists beside
''' that path, qualifies the path by the item's hierarchy and opens it. mcPlay uses the same path
''' to copy a matching .ogg or .oog from the SVGEditDir preference, or hands it to cmcFiles.UC.
''' </summary>
Public Class LD

    ''' <summary>
    ''' True only when the player's canplay value is exactly 1.
    ''' </summary>
    Function canPlay() As Boolean
        Dim playstate As Integer = RSPOGGVorbis.OGGPlayer.canplay
        Return (playstate = 1)
    End Function

    Function mcIntReturn() As Integer
        Dim p As Integer = RSPOGGVorbis.OGGPlayer.intreturn
        Return p
    End Function

    Function isPropCopied(ByVal intNum As Integer) As Boolean
        ' Values below 1000 count as copied; 1000 and above do not.
        Return (intNum < 1000)
    End Function

    Private Sub mcOpen(ByVal fullVorbisPath As String)

        Dim theMain As FG = FG.A
        Dim m_l_a_iMissedApp As Integer

        m_l_a_iMissedApp = RSPOGGVorbis.OGGPlayer.open(fullVorbisPath)

        ' The update timer is enabled whatever open returned.
        theMain.myVoiceByOggTimer1.Enabled = True
    End Sub

    Private Sub mcOpenPlay(ByVal fullvorbisPath As String)
        mcOpen(fullvorbisPath)
        Dim theMain As FG = FG.A
        theMain.myVoiceByOggTimer3.Enabled = True
    End Sub

    Private Sub mcPause()
        Dim m_l_iPausestatus As Integer
        m_l_iPausestatus = RSPOGGVorbis.OGGPlayer.pause
    End Sub

    Sub mcResume()
        Dim m_l_inResume As Integer
        m_l_inResume = RSPOGGVorbis.OGGPlayer.resume
    End Sub

    ''' <summary>
    ''' Disables the update timer before cancelling playback.
    ''' </summary>
    Private Sub mcCancel()
        Dim theMain As FG = FG.A
        theMain.myVoiceByOggTimer1.Enabled = False
        Dim m_l_iStopit As Integer
        m_l_iStopit = RSPOGGVorbis.OGGPlayer.cancel
    End Sub

    Public Sub mcGetEmbededErrorNumber(ByVal theerrornumber As Integer)

        Dim theMain As FG = FG.A
        Dim m_l_sErroremsg As String
        m_l_sErroremsg = RSPOGGVorbis.OGGPlayer.getlasterrordescription(theerrornumber)
        ' The description goes to the error label with a marker prefix unless it reads no
        ' error, ignoring case and surrounding spaces.
        If String.Compare(m_l_sErroremsg.Trim.ToLower, "no error") <> 0 Then theMain.HK("<<MYERROR>>" + m_l_sErroremsg)
    End Sub

    ''' <summary>
    ''' Starts from the project's report media directory and passes it, with the media path and
    ''' the first part of the hierarchy, to mcAppendHierarchyPath; the result is qualifiedPath
    ''' as that call leaves it.
    ''' </summary>
    Private Function mcGetQualifiedVorbisPath(ByVal cmA As String, ByVal firstPartOfHIier As String) As String
        Dim qualifiedPath As String
        Dim mediaPath As String = cmA
        qualifiedPath = cmcFiles.EoProjDir() & cmcFiles.ReportMediaDir
        mcAppendHierarchyPath(mediaPath, qualifiedPath, firstPartOfHIier)
        Return qualifiedPath
    End Function

    ''' <summary>
    ''' Always opens the file; when playable, mcOpenPlay opens it again and enables the Play
    ''' button.
    ''' </summary>
    Private Sub mcPlaysimple(ByVal cmA As String, ByVal playable As Boolean)
        mcOpen(cmA)
        If playable Then mcOpenPlay(cmA)
    End Sub

    ''' <summary>
    ''' Directory and name come from mcMediaNames with the default flag set. Multi-file naming
    ''' is used when fileNumberUsed is above 1, or when it is 1 and the item is a Multi item
    ''' holding more than one file: file 1 of a three-file Multi item counts as multi-file, file
    ''' 1 of a single-file one does not.
    ''' </summary>
    Private Function CreateItemPath(ByVal x As abstractMediaItem, ByVal fileNumberUsed As Integer, ByVal boxIndex As Integer) As String

        Dim theMain As FG = FG.A
        Dim itemDir As String
        Dim useDefault As Boolean
        Dim isMultiFile As Boolean
        useDefault = True
        itemDir = GetOggDir(x, useDefault)
        Dim itemName As String = GetOggName(x, useDefault)
        isMultiFile = fileNumberUsed > 1

        Dim qualifiedVorbisName As String
        If fileNumberUsed = 1 And x.GetMediaType() = abstractMediaItem.enMediaType.Multi Then
            Dim multiItem As multiMediaItem = CType(x, multiMediaItem)
            Dim fileCount As Integer = multiItem.GetFileCount()
            If fileCount > 1 Then
                isMultiFile = True
            End If
        End If

        qualifiedVorbisName = cmcFiles.internalOggSoundcardPath(itemDir, itemName, fileNumberUsed, isMultiFile)
        Return qualifiedVorbisName

    End Function

    ''' <summary>
    ''' When mayNeedToCreateItemPath is set, both SVG directory preferences are required; if
    ''' either is empty a message is shown and nothing else happens.
    ''' </summary>
    Public Sub mcPlay(ByVal x As abstractMediaItem, ByVal numFiles As Integer, ByVal boxIndex As Integer, ByVal mayNeedToCreateItemPath As Boolean)
        Dim full_vorbis_path As String = CreateItemPath(x, numFiles, boxIndex)

        If mayNeedToCreateItemPath Then

            Dim svgfName As String = MG.GetAppSetting("SVGViewDir", "")
            Dim splabname As String = MG.GetAppSetting("SVGEditDir", "")

            If svgfName = String.Empty Or splabname = String.Empty Then

                Dim t As String = "REQUIRED PREFERENCE NOT SET"

                Dim mc As String = "The Dirs for view or edit svg files have not yet been set"
                Dim mcHint As String = vbCrLf + vbCrLf + "Please go to  Where Do you want the objects to be.  and set them"

                MessageBox.Show(mc + mcHint, t)
                Exit Sub

            End If

            ' Keeps only the item's parent folder name and file name: a path ending in D\f.wav
            ' becomes SVGEditDir\D\f.ogg.
            Dim vorbisDirFromSVGDest As String = IO.Path.GetDirectoryName(full_vorbis_path)
            Dim vorbisDirName As String = IO.Path.GetFileName(vorbisDirFromSVGDest)

            Dim vorbisfileName As String = IO.Path.GetFileName(full_vorbis_path)
            vorbisfileName = IO.Path.Combine(vorbisDirName, vorbisfileName)
            vorbisfileName = IO.Path.Combine(splabname, vorbisfileName)
            vorbisfileName = IO.Path.ChangeExtension(vorbisfileName, "ogg")

            If IO.File.Exists(vorbisfileName) Then
                cmcFiles.YC(svgfName, vorbisfileName)
            Else
                ' Falls back to the .oog extension; if neither file exists nothing is copied
                ' and no message is shown.
                vorbisfileName = IO.Path.ChangeExtension(vorbisfileName, "oog")
                If IO.File.Exists(vorbisfileName) Then
                    cmcFiles.YC(svgfName, vorbisfileName)
                End If
            End If
        Else
            cmcFiles.UC(full_vorbis_path)
        End If


    End Sub

    Public Sub mcStop()
        mcCancel()
    End Sub

    ''' <summary>
    ''' Sound, movie and animation items are playable; Multi items are cast to groupMediaItem
    ''' and judged by mcGroupIsPlayable; all other types are not.
    ''' </summary>
    Private Function isPlayableType(ByVal x As abstractMediaItem) As Boolean
        Dim playable As Boolean = False
        Select Case x.GetMediaType()
            Case abstractMediaItem.enMediaType.Sound
                playable = True
            Case abstractMediaItem.enMediaType.Movie
                playable = True
            Case abstractMediaItem.enMediaType.Animation
                playable = True
            Case abstractMediaItem.enMediaType.Multi
                playable = mcGroupIsPlayable(CType(x, groupMediaItem))
            Case Else
                playable = False
        End Select
        Return playable
    End Function

    Public Sub mcPlayMedia(ByVal x As abstractMediaItem, ByVal numFiles As Integer, ByVal boxIndex As Integer)
        ' Stopping first means a null, missing or unplayable item still ends the previous
        ' sound.
        mcStop()
        Dim isPlayable As Boolean
        Dim canStart As Boolean
        Dim soundOn As Boolean
        Dim isFound As Boolean
        Dim theMain As FG = FG.A
        isFound = False
        If x Is Nothing Then
            theMain.UI(isFound)
            Exit Sub
        End If

        soundOn = mcSoundEnabled()
        isPlayable = isPlayableType(x)

        Dim vorbisPath As String
        Dim itemPath As String = CreateItemPath(x, numFiles, boxIndex)
        ' Only the .ogg twin of the item path is tested, but the path opened keeps the
        ' extension CreateItemPath gave it.
        vorbisPath = IO.Path.ChangeExtension(itemPath, "ogg")

        If IO.File.Exists(vorbisPath) Then
            itemPath = mcGetQualifiedVorbisPath(itemPath, x.GetHierarchyName())
            ' The file is opened even with sound off, but played only when sound is on and the
            ' type is playable.
            Dim playNow As Boolean = soundOn And isPlayable
            mcPlaysimple(itemPath, playNow)
            isFound = True
        ElseIf mcShowDebugErrors() Then
            theMain.HK("Sound file not found: " + vorbisPath)
        End If

        ' Play is enabled for found, playable items regardless of the sound setting.
        canStart = isFound And isPlayable
        theMain.UI(canStart)
    End Sub

    ''' <summary>
    ''' Voice files sit in the project's media folder, under the item's hierarchy folder when it
    ''' has one.
    ''' </summary>
    Private Function GetOggDir(ByVal x As abstractMediaItem, ByVal useDefault As Boolean) As String
        Dim dir As String = cmcFiles.EoProjDir() & cmcFiles.ReportMediaDir
        mcAppendHierarchyPath("", dir, x.GetHierarchyName())
        Return dir
    End Function

    ''' <summary>
    ''' An article's voice file is named after the article's key.
    ''' </summary>
    Private Function GetOggName(ByVal x As abstractMediaItem, ByVal useDefault As Boolean) As String
        If TypeOf x Is DC Then Return CType(x, DC).TB()
        Return ""
    End Function

    ''' <summary>
    ''' Appends the hierarchy folder, when there is one, and the media file's name to
    ''' qualifiedPath.
    ''' </summary>
    Private Sub mcAppendHierarchyPath(ByVal mediaPath As String, ByRef qualifiedPath As String, ByVal hierarchyName As String)
        If hierarchyName.Length > 0 Then qualifiedPath = IO.Path.Combine(qualifiedPath, hierarchyName)
        qualifiedPath = IO.Path.Combine(qualifiedPath, IO.Path.GetFileName(mediaPath))
    End Sub

    ''' <summary>
    ''' A group plays when one of its items is a playable type.
    ''' </summary>
    Private Function mcGroupIsPlayable(ByVal group As groupMediaItem) As Boolean
        For Each item As abstractMediaItem In group.GetItems()
            If isPlayableType(item) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Narration is on while the voice button's setting (GF's IsDateStampPt) is on.
    ''' </summary>
    Private Function mcSoundEnabled() As Boolean
        Return GF.GetIsDateStampPt()
    End Function

    ''' <summary>
    ''' Missing sound files are reported in debug builds only.
    ''' </summary>
    Private Function mcShowDebugErrors() As Boolean
#If DEBUG Then
        Return True
#Else
        Return False
#End If
    End Function

End Class
