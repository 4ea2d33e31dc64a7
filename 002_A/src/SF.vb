Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports Telsavex.mc.mcStrings

Partial Public Class SF

    'a delegate declaration for the event to be received when user selects a page in the list
    Public Delegate Sub PageSelectedHandler(ByVal aDataItem As DatasetItem)

    'an event to be received when user selects a page in the list
    Public Event PageSelected As PageSelectedHandler

    'set while the index is being set programmatically
    Private g_IsSettingIndex As Boolean

    ''' <summary>
    ''' Lists the project's pages in a list view and raises PageSelected with the page the user
    ''' clicks. InitAppearance sets up the list once. ShowData later moves the selection to the
    ''' index stored in XF.A.Index and sets g_IsSettingIndex around that programmatic change. A mouse-up
    ''' on the list writes the clicked index back to XF.A.Index and raises the event while XF.C is True.
    ''' myShowEnabling disables the list whenever TE on FG.A returns True.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        InitAppearance()

    End Sub

    'sets up the listview of pages and the toolbars.
    Private Sub InitAppearance()
        ' The list goes through a local variable and is copied back afterwards, so the field
        ' refers to whatever aListView holds once GF returns.
        Dim aListView As ListView = myCtrlPagesList
        'get a listview to base the toolbar on
        Me.GF(aListView)
        myCtrlPagesList = aListView

        Me.ND.Enabled = True
        'setup the chain up the tree by taking the tree buttons and columns
        Me.HF(CRInfina.LBPageSelectionHelp)

        'layout the list of pages
        Me.LF(myCtrlPagesList)

    End Sub

    ''' <summary>
    ''' Does nothing until XF.A exists. g_IsSettingIndex is True only for the duration of the NF
    ''' call.
    ''' </summary>
    Public Sub ShowData()
        'Shows the information held by this page in the form's controls.

        'proceed only if we have data to check against
        If XF.A Is Nothing Then Return

        ' set the current selection on it
        Me.OF(myCtrlPagesList, XF.A)

        'set the index programmatically
        g_IsSettingIndex = True

        Dim aSelectedIndex As Int32 = XF.A.Index
        Me.NF(myCtrlPagesList, aSelectedIndex)

        g_IsSettingIndex = False

    End Sub

    Public Sub myShowEnabling()
        'when page is selected and opened, disable selection
        '
        Dim aFG As FG
        Dim aEnabled As Boolean
        '****************************************
        ' handles the enabled/disabled status of the control
        '----------------------------
        aFG = FG.A

        aEnabled = Not aFG.TE()
        ' now shows data
        Me.myCtrlPagesList.Enabled = aEnabled
    End Sub

    ''' <summary>
    ''' takes the page item of the currently selected entry, makes it the current one
    ''' and reports its selection
    ''' </summary>
    ''' <param name="sender">listview that posted the message</param>
    ''' <param name="e">mouse event arguments</param>
    ''' <remarks></remarks>
    Private Sub myCtrlPagesList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myCtrlPagesList.MouseUp

        ' sender listview as a list view
        Dim aListView As ListView = CType(sender, ListView)

        ' an item is selected
        If aListView.SelectedIndices.Count > 0 Then

            Dim aPageInfo As DatasetItem
            Dim aIndex As Int32

            'get the selected index and current page 
            aIndex = CType(aListView.SelectedIndices(0), Int32)
            ' The list index is used directly as the index into XF.A.ItemT, so the list rows must
            ' follow that collection's order. A Nothing item ends the handler without raising the
            ' event.
            aPageInfo = XF.A.ItemT(aIndex)
            'if there is data, proceed
            If Not aPageInfo Is Nothing Then

                ' The event is raised synchronously, so every handler runs while XF.C is True, and
                ' it is reset once they all return.
                XF.C = True

                'current index is the listview index
                XF.A.Index = aIndex

                'raise the event corresponding to the selection of a page - if anyone cares…
                RaiseEvent PageSelected(aPageInfo)

                XF.C = False
            End If
        End If

    End Sub

    Private Sub myResizing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.bc(myCtrlPagesList)
    End Sub

    ''' <summary>
    ''' Opens the help file named by the HelpNamespace of FG.A's myHelpProvider at the topic path from
    ''' JB, with this form as parent.
    ''' </summary>
    Protected Overrides Sub TD()
        'when overriding the base class help, or viewing a help tag, this is the help service
        Dim aFG As FG = FG.A
        Dim aPath As String = Telsavex.mc.mcGlobals.cmcFiles.JB
        System.Windows.Forms.Help.ShowHelp(Me, aFG.myHelpProvider.HelpNamespace, HelpNavigator.Topic, aPath)
    End Sub

End Class
