Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.mcEnvironment
Imports Telsavex.mc.mcStrings

Partial Public Class PF

    ''' <summary>
    ''' Builds a modal dialog that picks the next free numbered page file name, prefills a title and
    ''' description for it, and writes the page to disk when OK is pressed. The constructor runs
    ''' InitAppearance, which lays out the controls, then calls InitData to find the first missing
    ''' file name in the directory from MD, then calls myShowData to copy that name and number into
    ''' the controls. This order matters because myShowData reads the fields that InitData sets. On
    ''' OK, myCheckAndSaveFile rejects an empty title, builds the content through
    ''' DatasetItemCollection.NewDataset and writes it with PC. Only a successful write sets
    ''' DialogResult to OK, after which callers read getFullHermFN and getTitle. A click on the form
    ''' itself shows the data again through myShowData.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitAppearance()
    End Sub

    '-----------------------------------------------------------------
    'contains the format string for Herm file name template.
    'note: this is not now designed to be changed by end users that's why we do not put it in a resource files
    Dim mFormatHermFileName As String = "herm{0}.htm"

    'contains the full file name of the new Herm page.
    Dim mFullHermFN As String = ""

    'holds the next available herm page number
    Dim mcNextHermNum As Int32 = 0

    'maximum number of hermetical pages that can be handled
    Dim mcMxNbOfHermPg As Int32 = 1000

    'contains the format string for the message shown when the maximum number of pages is reached.
    Dim mFormatCheckFileLength As String = ""

    'contains the format string for the preceed path - if none found
    Dim mFormatPreceedPath As String = ""

    'contains the format string for the message shown when the file cannot be saved
    Dim mFormatCheckFileSave As String = ""

    'contains the current project
    Dim mcProject As String = MG.CurrentUser()

    ''' <summary>
    ''' Returns an empty string when InitData found no free number within the maximum, so the result
    ''' is a usable path only after a successful search.
    ''' </summary>
    Public Function getFullHermFN() As String
        'reason: when returning from page control you need to display it.
        Return mFullHermFN
    End Function

    ''' <summary>
    ''' Reads the text box at call time, so it returns the user's edited title rather than the
    ''' prefilled one.
    ''' </summary>
    Public Function getTitle() As String
        'reason: when returning from page control you need to display it.
        Return myCtrlTxtTitle.Text
    End Function

    '-----------------------------------------------------------------

    Private Sub InitAppearance()
        ' This form holds no list view of its own, so Nothing is what GF receives.
        Dim aListView As ListView = Nothing
        'get a listview to base the toolbar on
        Me.GF(aListView)

        'setup the chain up the tree by taking the tree buttons and columns
        Me.HF(CRFileDirNew.LBTextWriterHelp)

        'layout the controls
        Me.myLayoutControls()
        'find the next available file
        Me.InitData()

        ' Must run after InitData, because it reads mFullHermFN and mcNextHermNum as InitData left
        ' them.
        Me.myShowData()

        'the information box is read only
        Me.myCtrlInfo.ReadOnly = True

        Me.ND.Visible = False

        'the Ok button gets the initial focus
        Me.myCtrlBtnOk.Select()
    End Sub

    ''' <summary>
    ''' Counts up from 1 and stops at the first number whose file is absent, so a gap left by a
    ''' deleted page is reused before any higher number. The number is padded to three digits: 7
    ''' gives herm007.htm, while 1000 stays herm1000.htm because PadLeft never truncates. The name
    ''' is joined to the result of MD by plain concatenation, with no separator added.
    ''' </summary>
    Private Sub InitData()
        'check to see if a file exists
        Dim baseDirectory As String = Telsavex.mc.mcGlobals.cmcFiles.MD()
        Dim aFileName As String = ""
        Dim ok As Boolean
        Dim exists As Boolean
        Dim found As Boolean = False
        exists = False
        ok = False
        'find the first available file name (i.e. the next one)
        mcNextHermNum = 0
        '
        While Not found And Not ok
            mcNextHermNum += 1
            'create the final filename and proceed
            aFileName = baseDirectory + String.Format(mFormatHermFileName, mcNextHermNum.ToString.PadLeft(3, "0"c))
            ' The limit is checked after the name is built, so on the pass where the number
            ' reaches 1001 that name is discarded and the loop ends with found still False.
            If mcNextHermNum > mcMxNbOfHermPg Then
                ok = True
                'we are sure NOT to have it as we have exceeded the maximum number of hermetic page
                Dim aDialog As AF
                Dim aCaption As String
                Dim aMessage As String
                aCaption = Me.Text + CONST_ERROR_SUFFIX
                aMessage = String.Format(mFormatCheckFileLength, mcNextHermNum, mcMxNbOfHermPg)
                'create a dialog with the given message 
                aDialog = New AF
                aDialog.ShowMessage(aCaption, aMessage)
                'show the dialog synchronously 

                aDialog.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is released
                ' here.
                aDialog.Dispose()

            Else
                ' Any exception from the check counts the name as taken, so the search moves on
                ' instead of claiming a name it could not verify.
                Try
                    exists = File.Exists(aFileName)
                Catch
                    exists = True
                End Try

                Select Case exists
                    Case False
                        'if we don't find the file -> everything is OK!
                        found = True
                End Select
            End If
        End While

        'if found, create new available index
        If found Then
            mFullHermFN = aFileName
        Else
            'reset the variables
            mFullHermFN = ""
            ' After a failed search both fields are cleared, so myShowData shows an empty file
            ' name and the number 000.
            mcNextHermNum = 0
        End If

    End Sub


    ''' <summary>
    ''' Fills three controls from one StringBuilder, emptying it with Length = 0 between uses. The
    ''' title and description start from the padded number, so each new page gets a distinct
    ''' default. If anything throws, the exception text replaces the info box content.
    ''' </summary>
    Private Sub myShowData() Handles Me.Click
        'Shows the information held by this page in the form's controls.

        Dim fnHerm As String = Me.mFullHermFN
        Dim nbHerms As String = Me.mcNextHermNum.ToString.PadLeft(3, "0"c)

        Try
            'display the result in the buffer control
            Dim SB As New System.Text.StringBuilder
            SB.Append(CONST_INFO_PROJECT + mcProject + CONST_C_LINE_BREAK)
            SB.Append(CONST_C_LINE_BREAK)

            SB.Append("File: " + fnHerm + CONST_C_LINE_BREAK)
            myCtrlInfo.Text = SB.ToString

            SB.Length = 0
            SB.Append(CONST_C_HERM_NB & nbHerms)
            myCtrlTxtTitle.Text = SB.ToString

            SB.Length = 0
            SB.Append("" + nbHerms + CONST_CRLF)
            myCtrlTxtDscr.Text = SB.ToString

        Catch e As Exception

            myCtrlInfo.Text = e.ToString

        End Try

    End Sub

    ''' <summary>
    ''' Each SetBounds call applies only the fields named by its BoundsSpecified mask, so the
    ''' variables that are still zero never reach a control. The first calls take only Y.
    ''' </summary>
    Private Sub myLayoutControls()
        Dim aHeight As Integer
        Dim aWidth As Integer
        Dim aTop As Integer
        Dim aLeft As Integer
        Dim aBottom As Integer
        Dim aX As Integer

        'layout the buttons Ok and Cancel 
        aTop = Me.SD.Height - AB - Me.myCtrlBtnOk.Height
        ' Layout runs from the bottom up: the buttons first, then the info box one AB gap above
        ' them.
        Me.myCtrlBtnOk.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.Y)
        Me.myCtrlBtnCancel.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.Y)

        'place the information box right above the buttons
        aTop = Me.myCtrlBtnOk.Top - AB - Me.myCtrlInfo.Height
        Me.myCtrlInfo.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.Y)

        ' The margin is 2*Z on each side, so the width shrinks by 4*Z in total.
        aLeft = 2 * Me.Z
        aWidth = Me.SD.Width - 4 * Me.Z

        'place the group box containing the entry in the space enclosed between the up lines and the box
        Me.myCtrlGrpTitle.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.X Or BoundsSpecified.Width)

        Me.myCtrlGrpDscr.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.X Or BoundsSpecified.Width)

        Me.myCtrlInfo.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.X Or BoundsSpecified.Width)

        aTop = Me.myCtrlGrpTitle.Bottom + AB
        ' The description group gets the height between the bottom of the title group and 3*AB
        ' above the info box.
        aBottom = Me.myCtrlInfo.Top - 3 * AB
        aHeight = aBottom - aTop

        ' in this order as we are reducing the size of the control
        Me.myCtrlGrpDscr.SetBounds(aLeft, aTop, aWidth, aHeight, BoundsSpecified.Y Or BoundsSpecified.Height)
        Me.myCtrlGrpDscr.Anchor = LG.AllSides


        '***************************************
        ' layout the relative position of the buttons
        '---------------------------------------

        Dim aNbSpaces As Integer = 2
        Dim aButtonWidth As Integer = Me.myCtrlBtnCancel.Width
        Dim aTotalSpace As Integer = aNbSpaces * aButtonWidth
        Dim aTotalMargin As Integer = Me.SD.Width - aTotalSpace
        ' The free width is split into three gaps: left, between and right. With a panel 668 wide
        ' and buttons at the default width of 75, aX is (668 - 150) \ 3 = 172, so Ok sits at 172
        ' and Cancel at 172*2 + 75 = 419. Any remainder from the integer division goes to the
        ' right gap.
        aX = aTotalMargin \ (aNbSpaces + 1)
        ' now place the buttons appropriately
        Me.myCtrlBtnOk.Left = 1 * aX + 0 * aButtonWidth
        Me.myCtrlBtnCancel.Left = 2 * aX + 1 * aButtonWidth

    End Sub


    ''' <summary>
    ''' Returns False without writing when the title is empty, and False when PC reports a failed
    ''' write. The error dialog appears only when a message was formatted.
    ''' </summary>
    Private Function myCheckAndSaveFile() As Boolean
        Dim aRes As Boolean = True
        Dim aMsg As String = ""

        'validate that the title is present and save
        'do all processing from out here
        Dim aFullHermFN As String = Me.mFullHermFN
        Dim aHermBaseDir As String = Me.mcProject
        Dim aHermContent As String = Me.myCtrlTxtDscr.Text
        Dim aHermTitleMeta As String = Me.myCtrlTxtTitle.Text

        If aHermTitleMeta.Length = 0 Then
            aRes = False
            aMsg = String.Format(mFormatPreceedPath, 0)
        Else

            'handle on the generation of the text file
            Dim aHermContentWithMetadata As String = Global.A.DatasetItemCollection.NewDataset(False, aHermTitleMeta, aHermContent, aHermBaseDir)

            ' save the file on disk, according to the action
            aRes = Telsavex.mc.mcGlobals.cmcFiles.PC(aFullHermFN, aHermContentWithMetadata)
            ' The message names the same path that myShowData displayed to the user.
            If Not aRes Then aMsg = String.Format(mFormatCheckFileSave, aFullHermFN)
        End If
        'If we have a problem, it is already an error.
        If aMsg.Length > 0 Then
            'create a dialog with the given message 
            Dim aCaption As String = Me.Text + CONST_ERROR_SUFFIX
            Dim aMessage As String = aMsg
            Dim aDialog As AF
            Dim aDlgRes As DialogResult
            aDialog = New AF
            aDialog.ShowMessage(aCaption, aMessage)
            'show the dialog synchronously 
            aDlgRes = aDialog.ShowDialog()
            aDialog.Dispose()
        End If

        Return aRes
    End Function

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it. No file is written, so the number found by
    ''' InitData remains free.
    ''' </summary>
    Private Sub myBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnCancel.Click
        'if cancel, just leave w/o process
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' On a failed save DialogResult is left untouched, so the dialog stays open for the user to
    ''' correct the title or cancel.
    ''' </summary>
    Private Sub myBtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myCtrlBtnOk.Click
        'handles the OK button validation and processing on data 

        Dim aOk As Boolean
        aOk = Me.myCheckAndSaveFile()
        If aOk = True Then
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

End Class
