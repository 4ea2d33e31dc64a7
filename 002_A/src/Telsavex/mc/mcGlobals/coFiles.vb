Option Strict On
Option Explicit On
Imports A
Imports Microsoft.VisualBasic
Imports System

Imports System.IO

Imports System.Collections
Imports System.Configuration
Imports System.ComponentModel
Imports System.Diagnostics

#Region "Namespace Telsavex.mc.mcGlobals"

Namespace Global.Telsavex.mc.mcGlobals

#Region "Class cmcFiles"

    ''' <summary>
    ''' Works out and creates the application's folder layout, then hands out paths, file names and
    ''' shell launches built on it. A once-only initialiser builds root, settings-based and
    ''' command-line-based paths, keeps asking for a new dossiers folder until the dossiers and
    ''' terminal folders and two default files exist, and then picks a writable temp folder. Most
    ''' path getters call that initialiser first, so their first use can show a dialog or end the
    ''' process. The file helpers create folders and files, copy files and start programs or
    ''' folders, turning failures into message boxes rather than exceptions. Name builders add
    ''' version numbers, timestamps and copy counters.
    ''' </summary>
    Public Class cmcFiles

#Region "Public Declarations"

        ''' <summary>
        ''' Holds the time at which the shared fields were initialised, formatted with the pattern
        ''' from EM.C(40962); it is fixed once and does not change on later reads.
        ''' </summary>
        Public Shared A As String = Now.ToString(EM.C(40962))
        ''' <summary>
        ''' Same kind of capture as A, with the pattern from EM.C(46065); the two values come from
        ''' separate reads of Now, a few ticks apart.
        ''' </summary>
        Public Shared C As String = Now.ToString(EM.C(46065))

        Public Shared D As String = EM.C(46078)
        Public Shared E As String = EM.C(46085)

        Public Shared I As String = EM.C(46118)
        Public Shared J As String = EM.C(46151)
        Public Shared M As String = EM.C(46180)

        Public Shared N As String = EM.C(46223)

        Public Shared O As String = EM.C(46254)
        Public Shared S As String = EM.C(46269)
        Public Shared U As String = EM.C(46302)
        Public Shared V As String = EM.C(46329)
        Public Shared W As String = EM.C(46348)

        Public Shared Y As String = EM.C(46389)
        ''' <summary>
        ''' File name of the text pane's stylesheet that [ME].LoadSourceDocument joins to its folder
        ''' (a hidden string: it reads as empty).
        ''' </summary>
        Public Shared cXSL_SOURCE_FILE As String = ""
        ''' <summary>
        ''' File name of the movie frmAutoSized joins to the dossiers folder (a hidden string: it
        ''' reads as empty).
        ''' </summary>
        Public Shared Fcs_Whole_ax_code As String = ""
        ''' <summary>
        ''' Z is appended to the dossiers path in mcInitPaths to name a default file that must exist
        ''' before start-up completes.
        ''' </summary>
        Public Shared Z As String = EM.C(46430)
        Public Shared AB As String = EM.C(46449)
        Public Shared BB As String = EM.C(46474)
        Public Shared CB As String = EM.C(46507)
        Public Shared DB As String = EM.C(46538)
        Public Shared EB As String = EM.C(46569)
        Public Shared FB As String = EM.C(46610)
        Public Shared GB As String = EM.C(46637)
        Public Shared HB As String = EM.C(46670)
        Public Shared IB As String = EM.C(46695)
        Public Shared JB As String = EM.C(46732)
        Public Shared KB As String = EM.C(46767)
        Public Shared LB As String = EM.C(46800)
        Public Shared MB As String = EM.C(46827)
        Public Shared NB As String = EM.C(46846)

        Public Shared OB As String = EM.C(46861)
        ''' <summary>
        ''' AD appends PB to the common manifest path.
        ''' </summary>
        Public Shared PB As String = EM.C(46876)

        ''' <summary>
        ''' ZC joins this file name to msPathRoot to test whether the file is present.
        ''' </summary>
        Private Shared msFileName As String = EM.C(46909)

        ''' <summary>
        ''' Shared last segment of both studio paths built by RD and SD.
        ''' </summary>
        Private Shared msFolderStudioShare As String = EM.C(46932)

        Public Shared SB As String = EM.C(46953)
        Public Shared TB As String = EM.C(46988)
        Public Shared UB As String = EM.C(47023)
        Public Shared VB As String = EM.C(47058)
        Public Shared WB As String = EM.C(47093)
        Public Shared XB As String = EM.C(47128)
        Public Shared YB As String = EM.C(47163)

#End Region

#Region "Public Structure smcUserFile"

        ''' <summary>
        ''' Read-only record of a file's path, title and read-only flag; HG sorts these by title,
        ''' then path. A default instance has Nothing for both strings and False for the flag.
        ''' </summary>
        Public Structure smcUserFile

            Private mvarmcPath As String

            Private mvarmcTitle As String

            Private mvarmcIsReadOnly As Boolean

            ''' <summary>
            ''' The only way to set the values, since all three properties are read-only.
            ''' </summary>
            Sub New(ByVal sPath As String, ByVal sTitle As String, ByVal bIsReadOnly As Boolean)
                mvarmcPath = sPath
                mvarmcTitle = sTitle
                mvarmcIsReadOnly = bIsReadOnly
            End Sub

            Public ReadOnly Property mcPath() As String
                Get
                    mcPath = mvarmcPath
                End Get
            End Property

            Public ReadOnly Property mcTitle() As String
                Get
                    mcTitle = mvarmcTitle
                End Get
            End Property

            Public ReadOnly Property mcIsReadOnly() As Boolean
                Get
                    mcIsReadOnly = mvarmcIsReadOnly
                End Get
            End Property

        End Structure

#End Region

#Region "Private Declarations"

        ''' <summary>
        ''' These fields start empty and are assigned only inside mcInitPaths, whose body runs once
        ''' per process.
        ''' </summary>
        Private Shared msPathRoot As String = "" '-- The application's root path
        Private Shared msPathSubscribers As String = "" '-- The subscribers path location
        Private Shared msPathSystemShare As String = "" '-- The system share path location
        Private Shared msPathSystem As String = "" '-- The system path location
        Private Shared msPathCommonManifest As String = "" '-- The common manifest path location
        Private Shared msPathTemp As String = "" '-- Path on user's machine to the temp directory
        Private Shared msPathTempMessages As String = "" '-- Path on user's machine to the temp messages dir
        Private Shared msPathDossiers As String = "" '-- Path on user's machine to the dossiers dir
        Private Shared msPathTerminal As String = "" '-- Path on user's machine to the terminal dir
        Private Shared msPathTerminalUserFiles As String = "" '-- Path to the terminal user files.

        ''' <summary>
        ''' Middle segments for RD and SD respectively; each is placed between msPathRoot and
        ''' msFolderStudioShare.
        ''' </summary>
        Private Shared msFolderSupportedStudio As String = EM.C(47184)
        Private Shared msFolderStagesStudio As String = EM.C(47191)

        ''' <summary>
        ''' Folder name used under the dossiers folder when the system temp folder can't be written;
        ''' mcGetTempPath adds a separator after it.
        ''' </summary>
        Public Shared LC As String = EM.C(44496)

#End Region

#Region "Private Shared Function mcGetTempPath"

        ''' <summary>
        ''' Returns a temp folder path that ends in a separator: the system temp folder when a test
        ''' write there succeeds, otherwise sFallbackRoot &amp; LC &amp; separator, which is created
        ''' if missing. Example: a system temp path with no trailing separator gets one appended
        ''' before the test write, so QC's probe file lands inside the folder rather than beside it.
        ''' </summary>
        Private Shared Function mcGetTempPath(ByVal sFallbackRoot As String) As String

            Dim bWriteable As Boolean

            Dim sTempPath As String

            Dim sReturn As String
            Dim sSep As String

            sReturn = ""
            sSep = System.IO.Path.DirectorySeparatorChar

            sTempPath = System.IO.Path.GetTempPath
            ' Either separator counts as already terminated; only a path ending in neither gets
            ' DirectorySeparatorChar added.
            If sTempPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
            ElseIf sTempPath.EndsWith(System.IO.Path.AltDirectorySeparatorChar) Then
            Else
                sTempPath = sTempPath & sSep
            End If
            bWriteable = cmcFiles.QC(sTempPath)
            If bWriteable = True Then
                sReturn = sTempPath
            Else
                sReturn = sFallbackRoot & cmcFiles.LC & sSep
                ' The folder-creation result is ignored; if RC fails it has already shown its
                ' message box, and the fallback path is still returned.
                Call cmcFiles.RC(sReturn)
            End If

            mcGetTempPath = sReturn
        End Function

#End Region

        ''' <summary>
        ''' Builds every private path once. Settings and the command line supply the roots, then a
        ''' loop insists on working dossiers and terminal folders plus two default files, replacing
        ''' the dossiers folder from a dialog until that succeeds. The temp path is chosen last
        ''' because its fallback lives in the final dossiers folder.
        ''' </summary>
        Private Shared Sub mcInitPaths()

            ' The flag is cleared before any work so that MD and ND, which call back into this
            ' routine while it is still running, return the fields as they currently stand instead
            ' of recursing.
            Static bFirstTime As Boolean = True
            If bFirstTime = True Then
                bFirstTime = False

                Dim sFolder As String
                Dim oPathTerminal As String

                ' Every other path here is built from this root or falls back to it.
                msPathRoot = System.Windows.Forms.Application.StartupPath & EM.C(20552)

                ' mcGetAppSetting returns msPathRoot when the setting is absent or empty, so the
                ' fixed suffix is always appended, either to the configured value or to the root.
                ' The same pattern repeats for the system share and system paths.
                msPathSubscribers = cmcFiles.mcGetAppSetting(EM.C(44505), msPathRoot)
                msPathSubscribers = msPathSubscribers & EM.C(44524)

                msPathSystemShare = cmcFiles.mcGetAppSetting(EM.C(44531), msPathRoot)
                msPathSystemShare = msPathSystemShare & EM.C(44556)

                msPathSystem = cmcFiles.mcGetAppSetting(EM.C(44569), msPathRoot)
                msPathSystem = msPathSystem & EM.C(44588)

                ' Unlike the three settings-based paths above, these two always sit under the
                ' application root and can't be configured.
                msPathCommonManifest = msPathRoot & EM.C(44595)
                msPathTempMessages = msPathRoot & EM.C(44612)

                Dim sAppData As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

                ' The default dossiers location is the root; a matching command-line switch
                ' replaces it, and the suffix is added to whichever value wins.
                msPathDossiers = msPathRoot

                msPathDossiers = cmcFiles.mcGetCommandLineValue(EM.C(44623), msPathDossiers)
                msPathDossiers = msPathDossiers & EM.C(44648)

                ' The terminal folder nests in dossiers and the user files path nests in the
                ' terminal folder, so all three move together whenever dossiers changes.
                msPathTerminal = msPathDossiers & EM.C(44679)
                msPathTerminalUserFiles = msPathTerminal & EM.C(44686)

                Dim bDone As Boolean = False
                Dim bOk As Boolean = False

                ' Each pass needs four steps to succeed: create dossiers, create terminal, write
                ' the user files default if the terminal folder has no matching files, and write
                ' the Z default. Any failure falls through to the folder dialog, and the loop
                ' retries with the new location.
                While bDone = False
                    bOk = False

                    ' RC shows its own message box on failure, so the user sees the reason before
                    ' the dialog that asks for another folder.
                    bOk = cmcFiles.RC(msPathDossiers)
                    If bOk = True Then
                        bOk = cmcFiles.RC(msPathTerminal)
                    End If
                    If bOk = True Then
                        Dim aFiles() As String
                        Dim nbrFiles As Integer

                        ' MD returns msPathTerminal at once because the once-only flag is already
                        ' cleared. The terminal folder exists at this point because RC has just
                        ' succeeded for it.
                        aFiles = IO.Directory.GetFiles(cmcFiles.MD, EM.C(39142))
                        nbrFiles = aFiles.Length

                        ' The default is written only into a terminal folder with no file matching
                        ' the pattern; if any match is present, bOk keeps its True value and this
                        ' step is skipped.
                        If nbrFiles = 0 Then
                            oPathTerminal = cmcFiles.ND
                            ' ND's path is used as a file name here. PC leaves an existing file
                            ' untouched and returns True, so only a missing file gets the content
                            ' from Global.A.RC.IB.
                            bOk = cmcFiles.PC(oPathTerminal, Global.A.DatasetItemCollection.NewDataset(Global.A.YF.A, Global.A.YF.C, False))
                        End If
                    End If
                    If bOk = True Then
                        oPathTerminal = msPathDossiers & cmcFiles.Z
                        ' The same rule applies: the file at dossiers & Z is created once and is
                        ' not rewritten on later start-ups.
                        bOk = cmcFiles.PC(oPathTerminal, Global.A.DatasetItemCollection.NewDataset(Global.A.AG.A, Global.A.AG.C, False))
                    End If

                    If bOk = True Then

                        bDone = True

                    Else

                        ' Only the string returned by DF decides the next step; the dialog's
                        ' DialogResult is stored but not examined.
                        Dim oFrmTerDif As New Global.A.VE

                        Dim oResult As System.Windows.Forms.DialogResult = oFrmTerDif.ShowDialog() '-- Command
                        sFolder = oFrmTerDif.DF() '-- Value

                        oFrmTerDif.Dispose()
                        ' An empty answer ends the whole process with exit code 1, so callers of
                        ' the path getters never receive a half-built state in that case.
                        If sFolder.Length = 0 Then
                            Environment.Exit(1)
                        Else

                            ' Makes the chosen folder end with the same suffix appended to
                            ' StartupPath for msPathRoot, so the dossiers suffix joins it the same
                            ' way as it joins the default.
                            If sFolder.EndsWith(EM.C(20552)) Then
                            Else
                                sFolder = sFolder & EM.C(20552)
                            End If

                            ' All three dependent paths are rebuilt from the new folder with the
                            ' same suffixes before the loop tries again.
                            msPathDossiers = sFolder & EM.C(44648)

                            msPathTerminal = msPathDossiers & EM.C(44679)
                            msPathTerminalUserFiles = msPathTerminal & EM.C(44686)

                        End If

                    End If

                End While
                ' Runs only after the loop has settled the dossiers folder, so a non-writable
                ' system temp folder falls back under the final dossiers location rather than the
                ' first attempt.
                msPathTemp = mcGetTempPath(msPathDossiers)

            End If

        End Sub

        '============================================================
        ' function mcIsFileReadOnly(sPathName) As Boolean
        '============================================================
        Public Shared Function OC(ByVal sPathName As String) As Boolean

            Dim NA As FileAttributes
            Dim bReturn As Boolean

            bReturn = False

            ' File.GetAttributes throws for a missing file or a bad path, and no Try surrounds it
            ' here, so the caller receives the exception.
            NA = File.GetAttributes(sPathName)

            ' Masks out the ReadOnly bit, so other attributes such as Hidden or Archive don't
            ' affect the result. Example: ReadOnly Or Archive gives True.
            bReturn = ((NA And FileAttributes.ReadOnly) = FileAttributes.ReadOnly)

            OC = bReturn
        End Function

        '::member::  mcWritePath
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sPathName As String, ByVal sContent As String
        '::history::  Wednesday, December 14, 2005; Tuesday, June 13, 2006
        '=========================================================

        Public Shared Function PC(ByVal sPathName As String, ByVal sContent As String) As Boolean
            '============================================================
            '============================================================
            PC = False

            Try

                ' An existing file is never appended to or replaced: the call counts as success
                ' and sContent is discarded. This is what makes the default files in mcInitPaths
                ' write-once.
                If System.IO.File.Exists(sPathName) Then
                    PC = True
                    Exit Function
                End If

                ' AppendText creates the file when it is absent. The parent folder must already
                ' exist, otherwise the exception lands in the Catch below.
                Using oWriter As System.IO.StreamWriter = System.IO.File.AppendText(sPathName)

                    oWriter.WriteLine(sContent)
                    oWriter.Flush()
                End Using

                PC = True

            Catch oEx As System.Exception

                Dim sCaption As String
                Dim sMsg As String

                ' All error dialogs in this class use the caption from EM.C(6409) and put the
                ' exception text after the path.
                sCaption = EM.C(6409)
                sMsg = EM.C(44715) & sPathName & EM.C(19989) & oEx.ToString

                Dim xLast As System.Windows.Forms.DialogResult
                xLast = MessageBox.Show(sMsg, sCaption)

                ' Failure is reported twice: a message box for the user and False for the caller,
                ' which mcInitPaths uses as its cue to ask for another folder.
                PC = False

            End Try

        End Function

        '::member::  mcIsFolderWriteable
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sFolderPath As String
        '::history::  Monday, August 13, 2007
        '=========================================================

        Public Shared Function QC(ByVal sFolderPath As String) As Boolean
            '============================================================
            '============================================================

            ' return false if an error occurs

            Dim oReturn As Boolean = False

            Try

                ' sFolderPath is joined without adding a separator, so it must already end with
                ' one; mcGetTempPath makes sure of that before calling.
                Dim sPathName As String = sFolderPath & EM.C(44742)
                Dim sContent As String = EM.C(44759)

                ' A StreamWriter opened on a path creates the file or overwrites an existing one,
                ' so the test still succeeds when a probe file from an earlier run is present.
                Using oWriter As StreamWriter = New StreamWriter(sPathName)

                    oWriter.WriteLine(sContent)
                    oWriter.Flush()
                End Using

                oReturn = True

            Catch oFileEx As Exception

                ' Failures are only traced, with no message box; mcGetTempPath treats False as the
                ' cue to use its fallback folder.
                System.Diagnostics.Trace.WriteLine(EM.C(44768), oFileEx.ToString)
                oReturn = False

            End Try

            Return oReturn
        End Function

        '::member::  mcCreateFolder
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sFolderPath As String
        '::history::  Wednesday, December 14, 2005; Monday, September 10, 2007
        '=========================================================

        Public Shared Function RC(ByVal sFolderPath As String) As Boolean
            '============================================================
            '============================================================

            ' return false if an error occurs

            Dim bReturn As Boolean = False

            Try

                ' An existing folder counts as success and is left untouched. If a file already
                ' has that name, Exists is False and CreateDirectory throws, which ends in the
                ' message box.
                If System.IO.Directory.Exists(sFolderPath) = True Then
                    bReturn = True
                Else

                    Dim FileInfo As IO.DirectoryInfo
                    ' CreateDirectory also creates any missing parent folders, so a single call
                    ' builds a nested path.
                    FileInfo = IO.Directory.CreateDirectory(sFolderPath)

                    bReturn = True

                End If

            Catch oFileEx As Exception

                Dim sCaption As String
                Dim sMsg As String

                sCaption = EM.C(6409)
                sMsg = EM.C(44829) & sFolderPath & EM.C(19989) & oFileEx.ToString

                Dim xLast As System.Windows.Forms.DialogResult
                xLast = MessageBox.Show(sMsg, sCaption)

                ' Callers get False after the user has already seen the message, so they need not
                ' report the failure again.
                bReturn = False

            End Try

            Return bReturn
        End Function

        '::member::  mcReCreateFolder
        '::kind:: shared function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sFolderPath As String
        '::history::  Monday, October 21, 2002; Thursday, August 30, 2007
        '::history::  Friday, September 07, 2007
        '=========================================================

        Public Shared Sub SC(ByVal sFolderPath As String)
            '-- This routine destroys everything in file system.
            '-- The objective of mcReCreateFolder is to set up named
            '-- directory but in "clean" state.

            Try
                ' Deletes the folder recursively, with all its files and subfolders, before
                ' recreating it empty. Nothing is returned, so a failure is visible only through
                ' the message box.
                If System.IO.Directory.Exists(sFolderPath) Then
                    System.IO.Directory.Delete(sFolderPath, True)
                End If

                ' Runs even when nothing was deleted, so a missing folder is simply created.
                System.IO.Directory.CreateDirectory(sFolderPath) '-- Validate

            Catch oFileEx As Exception
                Dim sCaption As String

                Dim sMsg As String

                sCaption = EM.C(6409)
                sMsg = EM.C(44866) & sFolderPath & EM.C(19989) & oFileEx.ToString

                MessageBox.Show(sMsg, sCaption)

            End Try

        End Sub

        '::member::  mcLaunchSubscribersFolder
        '::kind:: shared Sub
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '::history::  Wednesday, September 12, 2007
        '=========================================================

        Public Shared Sub TC()
            '============================================================

            Dim oRT As DialogResult

            Dim strPathToLaunch As String
            ' ED triggers path initialisation on first use, so this can be the call that shows the
            ' folder dialog.
            strPathToLaunch = cmcFiles.ED

            Try

                ' Process.Start on a folder path opens it through the shell. The path is wrapped
                ' on both sides in EM.C(22634), the same wrapping used for every launch in this
                ' class.
                Process.Start(EM.C(22634) & strPathToLaunch & EM.C(22634))

            Catch oEx As System.Exception

                Dim sCaption As String
                Dim sMsg As String

                sCaption = EM.C(6409)
                sMsg = EM.C(44907) & strPathToLaunch & EM.C(19989) & oEx.ToString

                oRT = MessageBox.Show(sMsg, sCaption)

            End Try

        End Sub

        '::member::  mcLaunchProgram
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sPathName As String
        '::history::  Wednesday, December 14, 2005
        '=========================================================

        Public Shared Sub UC(ByVal sPathName As String)
            '============================================================
            Dim bTemp As Boolean = False
            bTemp = True

            Try

                If bTemp Then

                    ' Files whose lowercased name ends with EM.C(44924) are copied into the system
                    ' temp folder, overwriting any earlier copy with the same name. The copy is
                    ' what gets opened, so edits made in the opened program land in the copy.
                    If sPathName.ToLower.EndsWith(EM.C(44924)) Then

                        Dim sTempPath As String
                        Dim sFileName As String
                        Dim sTempPathName As String

                        ' Uses Path.GetTempPath directly rather than GD, so this branch never
                        ' triggers mcInitPaths.
                        sTempPath = IO.Path.GetTempPath()
                        sFileName = IO.Path.GetFileName(sPathName)

                        sTempPathName = sTempPath & sFileName

                        IO.File.Copy(sPathName, sTempPathName, True)
                        ' From here on sPathName names the copy, which also changes the error
                        ' messages and the folder opened below.
                        sPathName = sTempPathName

                    End If

                End If

                Process.Start(EM.C(22634) & sPathName & EM.C(22634))

            Catch oEx32 As System.ComponentModel.Win32Exception

                ' Only names ending with EM.C(44933) combined with this error code get the
                ' explanation and have their containing folder opened through WC; every other
                ' Win32Exception gets the detailed diagnostic message instead.
                If sPathName.ToLower.EndsWith(EM.C(44933)) And oEx32.NativeErrorCode = 1155 Then
                    'Example native error code:  1155
                    'Explanation:
                    'Windows failed to find a program or file to open. This error occurs when a file type is not associated with an application or program.
                    Dim sCaption As String = EM.C(6409)
                    Dim sMsg As String = EM.C(44944) & sPathName & EM.C(19989) &
                                         EM.C(44987) &
                                         EM.C(45052)
                    Dim oRT As DialogResult = MessageBox.Show(sMsg, sCaption)
                    ' If the file was copied above, sPathName is the temp copy, so the folder
                    ' opened is the system temp folder.
                    WC(sPathName)

                Else

                    Dim oEx As New Exception()
                    ' GetBaseException returns the innermost exception, or oEx32 itself when there
                    ' is no inner one, so the two message parts can show the same text.
                    oEx = oEx32.GetBaseException()

                    Dim sCaption2 As String = EM.C(6409)
                    ' Lists the full exception, its message, the base message, the HRESULT-style
                    ' ErrorCode, the NativeErrorCode, the source and the base exception, each part
                    ' ending with EM.C(9603).
                    Dim sMsg2 As String = EM.C(45194) & sPathName & EM.C(19989) & oEx32.ToString
                    sMsg2 = sMsg2 & EM.C(45207) & oEx32.Message & EM.C(9603)
                    sMsg2 = sMsg2 & EM.C(45240) & oEx.Message & EM.C(9603)
                    sMsg2 = sMsg2 & EM.C(45273) & oEx32.ErrorCode.ToString & EM.C(9603)
                    sMsg2 = sMsg2 & EM.C(45310) & oEx32.NativeErrorCode.ToString & EM.C(9603)
                    sMsg2 = sMsg2 & EM.C(45347) & oEx32.Source & EM.C(9603)
                    sMsg2 = sMsg2 & EM.C(45374) & oEx.ToString & EM.C(9603)

                    Dim oRT As DialogResult = MessageBox.Show(sMsg2, sCaption2)

                End If

            Catch oEx As System.Exception

                ' Any other failure, such as the copy to the temp folder failing, ends here with a
                ' short message; no exception leaves this method.
                Dim sCaption As String
                Dim sMsg As String
                Dim oRT As DialogResult

                sCaption = EM.C(6409)
                sMsg = EM.C(45194) & sPathName & EM.C(19989) & oEx.ToString

                oRT = MessageBox.Show(sMsg, sCaption)

            End Try

        End Sub

        '::member:: cmcLaunchNotepad
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sPathName As String
        '::history::  Thursday, December 15, 2005
        '=========================================================

        Public Shared Sub VC(ByVal sPathName As String)
            '============================================================
            Try

                ' Writes a two-line file into the application's temp folder, replacing its
                ' previous contents, and opens that file through the shell instead of sPathName.
                ' The second line carries sPathName after EM.C(45434).
                Dim sMsg1 As String
                sMsg1 = EM.C(45397)

                Dim sMsg2 As String
                sMsg2 = EM.C(45434) & sPathName

                ' GD runs path initialisation if it has not run yet. Its result already ends with
                ' a separator, so the name joins it directly.
                Dim sTempFile As String = GD() & EM.C(45443)

                Dim oSW As IO.StreamWriter
                oSW = New IO.StreamWriter(sTempFile, False)
                oSW.WriteLine(sMsg1)
                oSW.WriteLine(sMsg2)
                oSW.Close()

                Process.Start(EM.C(22634) & sTempFile & EM.C(22634))

            Catch oEx As System.Exception

                Dim sCaption As String
                Dim sMsg As String
                Dim oRT As DialogResult

                sCaption = EM.C(6409)

                ' The failure message repeats sPathName and adds several fixed paragraphs before
                ' the exception text, separated by blank lines.
                sMsg = EM.C(44944) & sPathName & System.Environment.NewLine & System.Environment.NewLine
                sMsg = sMsg & EM.C(45464) & System.Environment.NewLine
                sMsg = sMsg & EM.C(45531) & System.Environment.NewLine & System.Environment.NewLine
                sMsg = sMsg & EM.C(45673) & System.Environment.NewLine
                sMsg = sMsg & EM.C(10923) & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine & oEx.ToString

                oRT = MessageBox.Show(sMsg, sCaption)

            End Try

        End Sub

        '::member::  mcOpenContainingFolder
        '::kind:: shared Sub
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sPathName As String
        '::history::  Wednesday, August 29, 2007
        '=========================================================

        Public Shared Sub WC(ByVal sPathName As String)
            '============================================================
            Dim sFolderPathName As String = Path.GetDirectoryName(sPathName)

            ' Path.GetDirectoryName above sits outside this Try, so an exception it raises for an
            ' invalid path reaches the caller instead of a message box.
            Try

                ' Opens the folder, not the file, through the shell, using the same wrapping as
                ' the other launches.
                Process.Start(EM.C(22634) & sFolderPathName & EM.C(22634))

            Catch oEx As System.Exception

                Dim sCaption As String = EM.C(6409)
                ' The message names both the file and the folder, so the user can tell which path
                ' could not be opened.
                Dim sMsg As String = EM.C(45194) & sPathName & EM.C(19989) & EM.C(44907) & sFolderPathName & EM.C(19989) & oEx.ToString
                Dim oRT As DialogResult = MessageBox.Show(sMsg, sCaption)

            End Try

        End Sub

        '::member::  mcLaunchProgramExt
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal INProgToLaunch As String, ByVal INPathAndNameOfThingToLaunch As String
        '::history::  Wednesday, December 14, 2005
        '=========================================================

        Public Shared Sub XC(ByVal INProgToLaunch As String, ByVal INPathAndNameOfThingToLaunch As String)
            '============================================================
            Try
                ' INProgToLaunch is what gets started, and INPathAndNameOfThingToLaunch is passed
                ' to it as its argument string; each is wrapped in EM.C(22634).
                System.Diagnostics.Process.Start(EM.C(22634) & INProgToLaunch & EM.C(22634), EM.C(22634) & INPathAndNameOfThingToLaunch & EM.C(22634))

            Catch objException As System.Exception
                Dim sCaption As String
                Dim sBmMessage As String
                Dim sFName As String
                Dim exc As String

                sCaption = EM.C(6409)
                ' The message lists INPathAndNameOfThingToLaunch first and INProgToLaunch second.
                sBmMessage = EM.C(45194) & INPathAndNameOfThingToLaunch & EM.C(19989)
                sFName = EM.C(45766) & INProgToLaunch & EM.C(19989)
                exc = objException.ToString

                MessageBox.Show(sBmMessage & sFName & exc, sCaption)

            End Try

        End Sub

        '::member::  mcSaveAsFile
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal tFromFile As String, ByVal tToFile As String
        '::history::  Wednesday, December 14, 2005
        '=========================================================

        Public Shared Sub YC(ByVal tFromFile As String, ByVal tToFile As String)
            '============================================================
            Try
                ' A missing source is skipped silently with no message, and an existing
                ' destination is overwritten.
                If File.Exists(tFromFile) Then
                    File.Copy(tFromFile, tToFile, True)
                End If

            Catch objException As System.Exception
                Dim sCaption As String
                sCaption = EM.C(6409)
                ' Only errors raised by the copy itself, such as a locked destination or a missing
                ' target folder, reach this message.
                MessageBox.Show(EM.C(45783) & tFromFile & EM.C(45836) & tToFile & EM.C(19989) & objException.ToString, sCaption)
            End Try
        End Sub

        '='''''''''''''''''''''''''''''
        '  Subscriber related functions
        '='''''''''''''''''''''''''''''

        '::member::  mcFileExists
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function ZC() As Boolean
            '============================================================

            '=== Init

            cmcFiles.mcInitPaths()

            '=== Locals

            Dim oPathName As String
            ' mcInitPaths has run by this point, so msPathRoot holds the startup folder plus its
            ' suffix.
            oPathName = msPathRoot & msFileName

            Dim oReturn As Boolean

            '=== Init

            oReturn = False

            '=== Body

            Try

                ' File.Exists returns False instead of throwing for bad paths or denied access, so
                ' the Catch is only a guard that leaves oReturn False.
                oReturn = System.IO.File.Exists(oPathName)

            Catch oEx As Exception

            End Try

            '=== Finish

            Return oReturn

        End Function

        '::member::  mcFileSubscriberTerminalEXE
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, August 30, 2007
        '=========================================================

        Public Shared Function AD() As String
            '============================================================
            cmcFiles.mcInitPaths()

            Dim sReturn As String
            ' The result is the common manifest path with PB appended; FD would also trigger
            ' initialisation on its own.
            sReturn = cmcFiles.FD & PB
            Return sReturn
        End Function

        Public Shared Function BD() As String

            Dim sReturn As String
            ' Built from the executable's own path rather than from any folder in this class, so
            ' it needs no initialisation and works before mcInitPaths runs.
            sReturn = System.Windows.Forms.Application.ExecutablePath & EM.C(45853)
            Return sReturn

        End Function

        '::member::  mcFileSubscriberTerminalEXEExists
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005;  Thursday, August 30, 2007
        '=========================================================

        Public Shared Function CD() As Boolean
            '============================================================

            Dim oPathName As String

            ' Checks the path from BD, not the AD path, so the result depends only on files beside
            ' the executable.
            oPathName = BD()

            Dim oReturn As Boolean

            oReturn = False

            Try

                oReturn = System.IO.File.Exists(oPathName)

            Catch oEx As Exception

            End Try

            Return oReturn

        End Function

        Public Shared Function DD() As String

            ' Reads msPathRoot directly without calling mcInitPaths, so it relies on an earlier
            ' getter having already filled in the root.
            Dim path As String = msPathRoot '-- Root directory

            'Array of files found in the parent directory 
            'taken into account the specified pattern.
            Dim aFiles() As String = IO.Directory.GetFiles(path, EM.C(45872))

            Dim nTemp As Integer

            'Return the first file found.
            For nTemp = 0 To Microsoft.VisualBasic.UBound(aFiles)

                ' The loop returns on its first pass, and an empty array skips it so the empty
                ' string is returned. Directory.GetFiles makes no promise about order, so with
                ' several matches the result is whichever file is listed first.
                Return IO.Path.GetFullPath(aFiles(nTemp))

            Next

            Return ""
        End Function

        '::member::  mcPathSubscribers
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function ED() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' mcInitPaths does its work only on the first call, so this and the other path getters
            ' are cheap afterwards. However, the first getter called in a process may show the
            ' folder dialog or end the process.
            ED = msPathSubscribers

        End Function

        '::member::  mcPathCommonManifest
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function FD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' Always the root plus a fixed suffix; no setting or switch changes it.
            FD = msPathCommonManifest

        End Function

        '::member::  mcPathTemp
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history:: Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function GD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' Ends with a separator: it is either the system temp folder or the fallback folder
            ' under dossiers that mcGetTempPath created.
            GD = msPathTemp

        End Function

        '::member::  mcPathTempMessages
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function HD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' Fixed under the root, like the common manifest path.
            HD = msPathTempMessages

        End Function

        '::member::  mcPathSystem
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function JD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' The configured value or the root, with the fixed suffix appended in mcInitPaths.
            JD = msPathSystem

        End Function

        '::member::  mcPathSystemShare
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history:: Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function KD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' Same rule as JD: the setting or the root, plus its suffix.
            KD = msPathSystemShare

        End Function

        '::member::  mcPathDossiers
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history:: Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function LD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' May differ from the default if the command-line switch was given or the user picked
            ' another folder in the start-up dialog.
            LD = msPathDossiers

        End Function

        '::member::  mcPathTerminal
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history:: Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function MD() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' Always the dossiers path plus its suffix, so it follows any dossiers change made
            ' during start-up.
            MD = msPathTerminal

        End Function

        '::member::  mcPathTerminalUserFiles
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function ND() As String
            '============================================================

            cmcFiles.mcInitPaths()

            ' mcInitPaths uses this value as the name of a default file, not as a folder.
            ND = msPathTerminalUserFiles

        End Function

        '::member::  mcPathSupported
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: 
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function JD(ByVal sLang As String, ByVal sLangCode As String, ByVal iVersion As Integer, ByVal bSharePath As Boolean) As String
            '============================================================
            Dim oSep As String ' Separator used between folders
            Dim sPath As String ' string used to get the appropriate path

            '=== Init

            oSep = IO.Path.DirectorySeparatorChar

            ' sPath fills placeholder {4} in both formats.
            sPath = EM.C(44123)
            JD = ""

            ' Both branches supply the same values: {0} the separator, {1} the system path, {2}
            ' sLang, {3} sLangCode, {4} sPath. Only the share format also receives iVersion, as
            ' {5}.
            If bSharePath Then

                Dim oFmt As String
                oFmt = EM.C(45893)

                Dim n As String = oFmt

                ' cmcFiles.JD() resolves to the parameterless overload, so this is not recursion;
                ' it triggers initialisation and supplies the system path.
                JD = String.Format(n, oSep, cmcFiles.JD(), sLang, sLangCode, sPath, iVersion)

            Else

                Dim oFmt As String
                oFmt = EM.C(45934)

                Dim n As String = oFmt

                ' iVersion is not used in this branch; the non-share format takes five values.
                JD = String.Format(n, oSep, cmcFiles.JD(), sLang, sLangCode, sPath)

            End If

        End Function

        '::member::  mcGetFileVersionName
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sName As String, ByVal iMajorVersion As Integer, ByVal iMinorVersion As Integer
        '::history:: Thursday, December 15, 2005, Thursday, August 30, 2007
        '=========================================================

        Public Shared Function OD(ByVal sName As String, ByVal iMajorVersion As Integer, ByVal iMinorVersion As Integer) As String
            '============================================================
            Dim sExt As String
            sExt = EM.C(45965)
            Dim sReturn As String
            sReturn = ""

            ' The checks run in order, so a positive major version wins whatever the minor is.
            ' Example: name x with major 2 gives x & EM.C(45974) & 2 & ext.
            If iMajorVersion > 0 Then   'deprecated
                sReturn = sName & EM.C(45974) & iMajorVersion.ToString & sExt
            ElseIf iMinorVersion = -1 Then
                sReturn = sName & sExt
            ElseIf iMinorVersion = 1 Then  'default
                sReturn = sName & sExt
            Else
                ' All remaining minors, including 0 and negatives other than -1, get a number.
                ' Example: name x, major 0, minor 3 gives x & EM.C(11018) & 3 & ext; minor 0 gives
                ' the same with 0.
                sReturn = sName & EM.C(11018) & iMinorVersion.ToString & sExt
            End If

            OD = sReturn
        End Function

        '::member::  mcGetFileLogName
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sFileName As String
        '=========================================================

        Public Shared Function PD(ByVal sFileName As String) As String
            '============================================================

            PD = cmcFiles.ED & EM.C(45979) & sFileName & EM.C(43829) & Now.ToString(EM.C(46004)) & EM.C(20552)
        End Function

        '::member::  mcUniqueFileName
        '::kind:: shared Function
        '::access:: public
        '::results:: 
        '::parameters:: ByVal sParentDir As String, ByVal sPath As String, ByVal iMajorVersion As Integer, ByVal iMinorVersion As Integer
        '::history::  Thursday, December 15, 2005; Thursday, August 30, 2007
        '=========================================================

        Public Shared Function QD(ByVal sParentDir As String, ByVal sPath As String, ByVal iMajorVersion As Integer, ByVal iMinorVersion As Integer) As String
            '============================================================

            Dim extension As String = EM.C(46031)

            Dim sTempPath As String = ""

            ' The candidate is built from EM.C(40040 + 0 = 46040) & sPath, followed by optional
            ' version parts and then the fixed extension from EM.C(46031).
            sTempPath = EM.C(46040) & sPath

            ' Version parts are added only for a positive major: a positive minor adds EM.C(46051)
            ' and its number, and any other minor adds EM.C(46056). With a major of 0 or less,
            ' both numbers are ignored.
            If iMajorVersion > 0 Then
                If iMinorVersion > 0 Then
                    sTempPath = sTempPath & EM.C(46051) & iMinorVersion.ToString
                Else
                    sTempPath = sTempPath & EM.C(46056)
                End If
            End If

            sTempPath = sTempPath & extension

            Dim bFileExists As Boolean = False
            Dim bCopyExists As Boolean = True
            ' Copy numbering starts at 2, so the first alternative name carries 2.
            Dim iCopy As Integer = 2

            Dim sPathTest As String = sTempPath

            ' Despite its name, bFileExists turns True once a free name is found; the loop ends at
            ' the first candidate for which no file exists in sParentDir.
            While bFileExists = False

                Try
                    ' File.Exists itself returns False on bad paths, so the Catch mainly covers
                    ' Path.Combine rejecting invalid characters. Treating that case as taken moves
                    ' the loop on to the next numbered name.
                    bCopyExists = System.IO.File.Exists(System.IO.Path.Combine(sParentDir, sPathTest))
                Catch ex As Exception
                    '-  An error occurred.
                    '-  I. e. The name has invalid characters or is too long
                    bCopyExists = True
                End Try

                If bCopyExists Then
                    ' Each retry is built from the base name without its extension, not from the
                    ' last candidate, so numbers don't pile up. Example: if base a.ext is taken,
                    ' the next try is a & EM.C(43829) & 2 & ext, then 3, and so on.
                    sPathTest = System.IO.Path.GetFileNameWithoutExtension(sTempPath) & EM.C(43829) & iCopy.ToString & extension
                    iCopy = iCopy + 1
                Else
                    bFileExists = True
                    sTempPath = sPathTest
                End If

            End While

            ' Only the file name is chosen here and nothing is created, so the name is guaranteed
            ' free only as of the check.
            sTempPath = System.IO.Path.Combine(sParentDir, sTempPath)

            QD = sTempPath

        End Function

        '::member::  mcPathSupportedStudio
        '::kind:: Public Shared Function
        '::access:: Public
        '::results::
        '::parameters:: 
        '::history::  Modified from mcDynamicPath.mcPathSupported, 11/06/2007
        '=========================================================

        Public Shared Function RD() As String
            '============================================================

            Return cmcFiles.msPathRoot & cmcFiles.msFolderSupportedStudio & cmcFiles.msFolderStudioShare

        End Function

        '::member::  mcPathStagesStudio()
        '::kind:: Public Shared Function
        '::access:: Public
        '::results::
        '::parameters:: 
        '::history::  Modified from mcDynamicPath.mcPathStages, 11/06/2007
        '=========================================================

        Public Shared Function SD() As String
            '============================================================


            Return cmcFiles.msPathRoot & cmcFiles.msFolderStagesStudio & cmcFiles.msFolderStudioShare

        End Function

        ''' <summary>
        ''' The project folder whose media folder holds the articles' voice files: the shared
        ''' system folder that also holds the modules.
        ''' </summary>
        Public Shared Function EoProjDir() As String
            Return KD()
        End Function

        ''' <summary>
        ''' Media folder of the project below EoProjDir; none, so voice files sit in EoProjDir.
        ''' </summary>
        Public Shared ReportMediaDir As String = ""

        ''' <summary>
        ''' Path of a voice file: the name in the folder, numbered when the media has several
        ''' files (name2.ogg for file 2).
        ''' </summary>
        Public Shared Function internalOggSoundcardPath(ByVal sDir As String, ByVal sName As String, ByVal iFileNumber As Integer, ByVal bMultiFile As Boolean) As String
            If bMultiFile Then sName = sName & iFileNumber.ToString()
            Return IO.Path.Combine(sDir, sName & ".ogg")
        End Function

#Region "Private Shared Function mcGetAppSetting"

        Private Shared Function mcGetAppSetting(ByVal sKey As String, ByVal sDefault As String) As String
            '----------------------------------------------------------------------------------------------------------------------
            ' Reads a setting from the .config file.
            ' The default is returned when the setting is missing, empty or cannot be read.
            '----------------------------------------------------------------------------------------------------------------------

            Dim oRV As String = Nothing

            Try

                ' AppSettings.Item returns Nothing for a missing key, and the checks below turn
                ' that into sDefault.
                oRV = ConfigurationManager.AppSettings.Item(sKey)

            Catch oCE As ConfigurationException

                ' Both catches fall back to the default, so an unreadable config file never stops
                ' start-up here.
                oRV = sDefault

            Catch oEx As Exception

                oRV = sDefault

            End Try

            If oRV Is Nothing Then
                oRV = sDefault

            ElseIf oRV.Length = 0 Then
                oRV = sDefault

            ElseIf oRV = EM.C(828) Then
                ' A setting equal to EM.C(828) stands for the application root. msPathRoot is
                ' already set when mcInitPaths calls this, because the root is assigned first.
                oRV = msPathRoot

            End If

            mcGetAppSetting = oRV
        End Function

#End Region

#Region "Private Shared Function mcGetCommandLineValue"

        Private Shared Function mcGetCommandLineValue(ByVal name As String, ByVal default_str As String) As String
            'Returns the argument that follows the named switch on the command line.

            Dim Ocmd() As String
            Dim commands_remaining As Integer
            Dim o_cmd As String

            ' Both the switch and each argument are lowercased, so matching ignores case, while
            ' the value after the switch keeps its own case.
            Dim key As String = EM.C(705) & name.ToLower
            Dim sRv As String
            sRv = ""

            Ocmd = System.Environment.GetCommandLineArgs()

            commands_remaining = Ocmd.Length - 1

            Dim This_cmd As Integer
            ' Index 0 is the program itself, so the scan starts at 1.
            For This_cmd = 1 To commands_remaining Step 1

                o_cmd = Ocmd(This_cmd)
                ' The switch must be followed by another argument; as the last argument it is
                ' ignored, and the first match wins. Example: arguments program, switch, D:\Data
                ' give D:\Data.
                If o_cmd.ToLower = key AndAlso This_cmd < commands_remaining Then
                    sRv = Ocmd(This_cmd + 1)
                    ' Returns directly, so an empty argument after the switch is returned as empty
                    ' rather than replaced by default_str.
                    Return sRv
                End If

            Next

            'Return the default value if the key was not found.
            If sRv.Length = 0 Then
                ' Reached only when no usable switch was found, since sRv is still empty at that
                ' point.
                sRv = default_str
            End If

            mcGetCommandLineValue = sRv
        End Function

#End Region

    End Class

#End Region

End Namespace

#End Region

#Region "Class HG"

''' <summary>
''' Sorts smcUserFile values for any collection that takes an IComparer, ordering by title and
''' breaking ties by path.
''' </summary>
Public Class HG
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        '============================================================
        Dim oX As Telsavex.mc.mcGlobals.cmcFiles.smcUserFile = CType(x, Telsavex.mc.mcGlobals.cmcFiles.smcUserFile)
        Dim oY As Telsavex.mc.mcGlobals.cmcFiles.smcUserFile = CType(y, Telsavex.mc.mcGlobals.cmcFiles.smcUserFile)
        Dim iReturn As Integer

        ' String.Compare is culture-sensitive and case-sensitive, so titles that differ only
        ' in case are not ties. Any object that is not an smcUserFile makes the casts above
        ' throw.
        iReturn = [String].Compare(oX.mcTitle, oY.mcTitle)
        If iReturn = 0 Then
            iReturn = [String].Compare(oX.mcPath, oY.mcPath)
        End If

        Return iReturn
    End Function

End Class

#End Region
