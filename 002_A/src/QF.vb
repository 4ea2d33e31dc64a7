Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Text
Imports System.IO

Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.mcEnvironment
Imports Telsavex.mc.mcStrings

Partial Public Class QF

    ''' <summary>
    ''' Shows a read-only summary of one page file in a single text box. The constructor calls
    ''' myInit, which lays out the box and then fills it from the file name returned by
    ''' Global.A.YF.M(). mySetupData takes the bundle, project and title from OH.OJ, and the full
    ''' path, creation and write times and size from FileInfo.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.myInit()

    End Sub

    Private Sub myInit()
        Dim aListView As ListView = Nothing
        'get a listview to base the toolbar on
        Me.GF(aListView)
        'setup the chain up the tree by taking the tree buttons and columns
        Me.HF(CRFileDirNew.LBPageInfoHelp)
        'layout the control
        Me.myLayoutControls()
        'show the file information
        Me.mySetupData(Global.A.YF.M())

        ' Set after the text is filled. A read-only box still lets the user select and copy its
        ' text.
        Me.myCtrlInfo.ReadOnly = True
        'hide the right toolbar
        Me.ND.Visible = False
    End Sub

    Private Sub myLayoutControls()
        Dim sBound As Int32

        ' The box keeps a 2*Z gap on each side and an AB gap at the top and bottom, so its height
        ' is the panel height less 2*AB.
        sBound = 2 * Me.Z
        Dim aWidth As Int32 = Me.SD.Width - 4 * Me.Z
        'an information control occupies the whole space, but at a distance from the border.
        Me.myCtrlInfo.SetBounds(sBound, AB, aWidth, Me.SD.Height - 2 * AB)
    End Sub


    ''' <summary>
    ''' The file must exist, because FileInfo.Length throws FileNotFoundException for a missing
    ''' file. An empty name makes the FileInfo constructor throw. Both times are local times,
    ''' formatted with CONST_NETFMT_DATETIME.
    ''' </summary>
    Private Sub mySetupData(ByVal aFileName As String)
        'based on the current project, show the file information:
        'bundle, project and title
        'full file name
        'creation date
        'modification date
        'file size
        Dim aFile As New FileInfo(aFileName)
        'show the details in the "standard" way
        Dim SB As New StringBuilder
        '
        SB.Append(CONST_INFILEGEN_INFO_BUNDLENAME + OH.OJ(aFileName, OH.N, "") + CONST_C_LINE_BREAK)
        SB.Append(CONST_INFO_PROJECT + OH.OJ(aFileName, OH.O, "") + CONST_C_LINE_BREAK)
        SB.Append(CONST_INFILEGEN_INFO_PAGEBUFTITLE + OH.OJ(aFileName, OH.Z, "") + CONST_C_LINE_BREAK)
        SB.Append(CONST_C_LINE_BREAK)

        SB.Append(CONST_INFO_ABOUTFILE_INFO_FULLNAME & aFile.FullName + CONST_C_LINE_BREAK)

        SB.Append(CONST_C_LINE_BREAK)
        SB.Append(CONST_INFO_ABOUTFILE_INFO_CREATION + aFile.CreationTime.ToString(CONST_NETFMT_DATETIME) + CONST_C_LINE_BREAK)
        SB.Append(CONST_INFO_ABOUTFILE_INFO_LASTMODIF + aFile.LastWriteTime.ToString(CONST_NETFMT_DATETIME) + CONST_C_LINE_BREAK)
        SB.Append(CONST_INFO_ABOUTFILE_INFO_SIZE + aFile.Length.ToString + CONST_C_CHAR_FILE)
        SB.Append(CONST_C_LINE_BREAK)

        ' show the information
        myCtrlInfo.Text = SB.ToString
    End Sub

End Class
