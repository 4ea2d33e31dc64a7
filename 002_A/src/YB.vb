Option Strict On
Imports System.Xml
Imports Xceed.SmartUI
Imports Xceed.SmartUI.Controls.MenuBar
Imports Telsavex.mc.Res

''' <summary>
''' The class is one half of a partial class whose other half inherits SmartMenuBar and calls
''' Me_Disposed from Dispose. The constructor builds every item. Each drop-down refreshes its own
''' item states when it opens, by reading the top-level FG form. Clicks are not handled here; they
''' are turned into a single mnuCommand event. AddChapterMenu is the only way chapter entries get
''' into the File menu, so it must run after construction, with a table of contents string.
''' </summary>
Public Class YB
    ' Data:
    Public Event mnuCommand As mnuCommandEventHandler
    ''' <summary>
    ''' Me_Resize applies these two sizes on every resize, which overrides any size the parent
    ''' layout tries to give the bar.
    ''' </summary>
    Dim C_MENU_WIDTH As Integer = 250
    Dim C_MENU_HEIGHT As Integer = 25
    ''' <summary>
    ''' The list is created in Create_MenuItems and assigned as ItemsImageList. Menu items refer to
    ''' its images only by index, and it is disposed last in Me_Disposed.
    ''' </summary>
    Dim m_ImageList As ImageList
    ' ImageList indices used to mark menu items:
    Dim C_ImageIndexEmpty As Integer = 0
    Dim C_ImageIndexClosed As Integer = 1
    Dim C_ImageIndexOpen As Integer = 2
    Dim mnuMainFile As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuMainEdit As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuMainView As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuMainTools As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuMainEditor As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuMainHelp As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Dim mnuHelpContents As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpGlossary As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpAbout As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpSupport As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpWeb As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpSuggest As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpAcknowledge As Xceed.SmartUI.Controls.MenuBar.MenuItem
    ''' <summary>
    ''' This is a popup that holds the web, support, suggest and acknowledgement items. It sits
    ''' inside the Help menu.
    ''' </summary>
    Dim mnuHelpLicense As Xceed.SmartUI.Controls.MenuBar.PopupMenuItem
    Dim mnuHelpPurchase As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuHelpEnterLicence As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuEditAdd As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuEditOpenFolder As Xceed.SmartUI.Controls.MenuBar.MenuItem
    ''' <summary>
    ''' This Edit popup holds the add-bookmark and open-folder items, which are both created
    ''' disabled.
    ''' </summary>
    Dim mnuEditChapters As Xceed.SmartUI.Controls.MenuBar.PopupMenuItem
    ''' <summary>
    ''' This Edit popup holds mnuHelpComments. ModifyAddBookMarkMenu rewrites that item's caption
    ''' whenever the Edit menu opens.
    ''' </summary>
    Dim mnuEditBookmarks As Xceed.SmartUI.Controls.MenuBar.PopupMenuItem
    Dim mnuHelpComments As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuOptionsFonts As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuOptionsPageIdChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuOptionsGlossaryChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewHistoryWin As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuViewBookmarkWin As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuViewPathChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewNodeChapterChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewTitleChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewMainTextChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewNavigationChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    Dim mnuViewBmTourChk As Xceed.SmartUI.Controls.MenuBar.CheckMenuItem
    ''' <summary>
    ''' This File popup begins with mnuFileToc at index 0 and a separator at index 1. AddChapterMenu
    ''' inserts chapter categories from index 2 onward, and Detach_Handle_MenuItem and
    ''' Enable_TocChapters walk them starting from the same index.
    ''' </summary>
    Dim mnuFileChapter As Xceed.SmartUI.Controls.MenuBar.PopupMenuItem
    Dim mnuFileToc As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuFileUpdate As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuFilePrintChapter As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuFilePrintBookmarked As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Dim mnuFileExit As Xceed.SmartUI.Controls.MenuBar.MenuItem


    ' ********************************* Initialization ************************************
    Public Sub New()
        ' InitializeComponent creates the components container first. Create_MenuItems then builds
        ' the image list, the items and the handlers.
        MyBase.New()
        Me.InitializeComponent()
        Me.Create_MenuItems()
    End Sub

    ''' <summary>
    ''' The order matters. The image list must be attached before items receive an ImageIndex, and
    ''' the items must exist before Attach_Handle_MenuItem dereferences them to set tags and
    ''' handlers.
    ''' </summary>
    Private Sub Create_MenuItems()
        ' Construct obj:
        m_ImageList = New ImageList
        m_ImageList.ColorDepth = ColorDepth.Depth8Bit
        m_ImageList.ImageSize = New Size(16, 16)
        m_ImageList.TransparentColor = Color.Transparent
        ' Insert image(s) from resource:
        m_ImageList.Images.Add(cmcgRes2.mcGetResourceImage(mccMenuImages.imcTocClosed))
        m_ImageList.Images.Add(cmcgRes2.mcGetResourceImage(mccMenuImages.imcWindowTitleExit))
        m_ImageList.Images.Add(cmcgRes2.mcGetResourceImage(mccMenuImages.imcWindowTitleMinimize))
        ' connect image list to menu bar
        Me.ItemsImageList = m_ImageList
        ' The size is given in GraphicsUnit.World rather than points, so 11 is measured in world
        ' units of the drawing surface.
        Me.Font = New Font(mccMenuFonts.FontApplication, 11, FontStyle.Regular, GraphicsUnit.World)
        Me.Create_MenuEntries()
        Me.Attach_Handle_MenuItem()
    End Sub

    ''' <summary>
    ''' Parses a table of contents XML string and inserts one popup per TOC node into the File
    ''' chapter popup. Each popup is filled with one clickable entry per chapter item. A second call
    ''' inserts its categories again from index 2, ahead of those from the first call, and attaches
    ''' new handlers to the new entries.
    ''' </summary>
    Public Sub AddChapterMenu(ByVal xmlTocRoot As String)
        ' Index 2 is the first position after mnuFileToc and its separator, which
        ' Create_MenuEntries placed at indices 0 and 1 of mnuFileChapter.
        Const C_START_INDEX_TOC_CATEGORY As Integer = 2
        Dim xmlDoc As New XmlDocument()
        ' With no resolver, the parser does not fetch external resources, such as DTDs or
        ' entities, that the string refers to.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(xmlTocRoot)
        Dim crTocRoot As XmlNode = xmlDoc.SelectSingleNode(mccXmlParser.C_XPATH_TOC_ROOT)
        ' If the root or list node is missing, SelectSingleNode returns Nothing and the next call
        ' fails with a null reference. The string must therefore contain both nodes.
        Dim crTocList As XmlNode = crTocRoot.SelectSingleNode(mccXmlParser.C_XPATH_TOC_LIST_NODES)
        Dim crTocListNodes As XmlNodeList = crTocList.SelectNodes(mccXmlParser.C_XPATH_TOC_NODE)

        Dim itemTocCategoryParent As PopupMenuItem
        Dim itemTocSubCategory As MenuItem
        Dim itemSeparatorTocSubCategory As SeparatorMenuItem
        Dim sTocSubCategoryTitle As String
        Dim sTocSubCategoryHyperlink As String
        Dim sTocSubCategoryText As String
        Dim bIsTocCategoryFirstItem As Boolean
        Dim bIsTocCategoryUseSeparator As Boolean
        Dim bIsTocSubCategoryDisabled As Boolean
        ' This is the caption mask for a chapter entry. For example, a display attribute "A1" and
        ' a title "Intro" give "A1 (Intro)".
        Dim sDisplayMask As String = "{0} ({1})"
        Dim sTocCategoryTitle As String
        ' This is the caption mask for a category popup. For example, display "B" and chapter type
        ' "Part" give "Add to bookmarks - [B] Part".
        Dim StrMenuText As String = "Add to bookmarks - [{0}] {1}"
        Dim nItemIndex As Integer = C_START_INDEX_TOC_CATEGORY
        Dim crTocNode As XmlNode
        Dim crTocMenuItem As XmlNode
        Dim sTocCategoryType As String
        Dim sTocCategoryDisplay As String
        For Each crTocNode In crTocListNodes
            itemTocCategoryParent = New PopupMenuItem
            sTocCategoryType = mccXmlParser.GetXmlSubtreeNodeTextByKey(crTocNode, mccXmlParser.C_TAG_CHAPTER_TYPE, "")
            sTocCategoryDisplay = mccXmlParser.GetXmlAttributeValue(crTocNode.Attributes, _
                                                                    mccXmlParser.C_ATTRIBUTE_BOOK_DISPLAY, _
                                                                    "", _
                                                                    False)
            itemTocCategoryParent.Text = String.Format(StrMenuText, sTocCategoryDisplay, sTocCategoryType)
            ' Each insert goes at the running index, so categories keep document order and stay
            ' ahead of anything already at or after that position.
            mnuFileChapter.Items.Insert(nItemIndex, itemTocCategoryParent)
            nItemIndex = nItemIndex + 1
            ' The two flags control separators. A command node that follows at least one item arms
            ' bIsTocCategoryUseSeparator, and the next item then gets a separator placed above it.
            ' For example, the sequence item A, command, item B yields A, separator, B. A command
            ' that comes before any item, or right after another command, adds nothing.
            bIsTocCategoryFirstItem = True
            bIsTocCategoryUseSeparator = False
            ' The loop walks the direct children of the TOC node in document order, using
            ' FirstChild and NextSibling. Only the element names matched below have any effect;
            ' all other children are passed over.
            crTocMenuItem = crTocNode.FirstChild
            While crTocMenuItem IsNot Nothing
                Select Case crTocMenuItem.Name
                    Case mccXmlParser.C_TAG_CHAPTER_TYPE
                        'Do nothing
                    Case mccXmlParser.C_TAG_CHAPTER_ITEM
                        If bIsTocCategoryUseSeparator Then
                            bIsTocCategoryUseSeparator = False
                            itemSeparatorTocSubCategory = New SeparatorMenuItem()
                            itemTocCategoryParent.Items.Add(itemSeparatorTocSubCategory)
                        End If
                        bIsTocCategoryFirstItem = False
                        itemTocSubCategory = New MenuItem
                        Dim ndTocSubCategory2 As XmlNode = crTocMenuItem
                        ' The title is the text of the chapter-type subnode inside this item. When
                        ' that subnode is absent, the empty default is used.
                        sTocSubCategoryTitle = mccXmlParser.GetXmlSubtreeNodeTextByKey(ndTocSubCategory2, mccXmlParser.C_TAG_CHAPTER_TYPE, "")
                        sTocSubCategoryHyperlink = mccXmlParser.GetXmlAttributeValue(ndTocSubCategory2.Attributes, _
                                                                                    mccXmlParser.C_ATTRIBUTE_BOOK_DISPLAY, _
                                                                                    "", _
                                                                                    False)
                        sTocSubCategoryText = mccXmlParser.GetXmlAttributeValue(ndTocSubCategory2.Attributes, _
                                                                                mccXmlParser.C_ATTRIBUTE_BOOK_TEXT, _
                                                                                "", _
                                                                                False)
                        ' Text is appended only when the attribute holds something other than
                        ' whitespace. The result is the title, then COLON, the text and
                        ' ENDBRACKET.
                        If sTocSubCategoryText.Trim.Length > 0 Then
                            sTocSubCategoryTitle = sTocSubCategoryTitle + mccConst.COLON + sTocSubCategoryText + mccConst.ENDBRACKET
                        End If
                        itemTocSubCategory.Text = String.Format(sDisplayMask, sTocSubCategoryHyperlink, sTocSubCategoryTitle)
                        bIsTocSubCategoryDisabled = mccXmlParser.GetXmlAttributeValue(ndTocSubCategory2.Attributes, _
                                                                                     mccXmlParser.C_ATTRIBUTE_IS_DISABLED, _
                                                                                     False)
                        ' The hyperlink variable is reused at this point. It held the display
                        ' attribute for the caption and now holds the XPath-derived value that
                        ' goes into the tag.
                        sTocSubCategoryHyperlink = mccXmlParser.GetXmlAttributeValueByXPath(ndTocSubCategory2)
                        itemTocSubCategory.Enabled = Not bIsTocSubCategoryDisabled
                        sTocCategoryTitle = bIsTocSubCategoryDisabled.ToString
                        ' The tag has the form of the flag text, then C_TOC_NODE_PATH_SEPARATOR,
                        ' then the hyperlink value. Do_FileChapter keeps only the part after the
                        ' first separator, and Enable_TocChapters tests the start of the whole
                        ' tag.
                        itemTocSubCategory.Tag = sTocCategoryTitle + mccConst.C_TOC_NODE_PATH_SEPARATOR + _
                                                 sTocSubCategoryHyperlink
                        itemTocCategoryParent.Items.Add(itemTocSubCategory)
                        ' Each entry gets its own handler. Detach_Handle_MenuItem removes these
                        ' handlers by walking the same popups.
                        AddHandler itemTocSubCategory.Click, AddressOf Me.Do_FileChapter

                    Case mccXmlParser.C_TAG_CHAPTER_CMD
                        ' A command node re-arms both flags only when an item has appeared since
                        ' the last command, so consecutive commands produce at most one separator.
                        If Not bIsTocCategoryFirstItem Then
                            bIsTocCategoryFirstItem = True
                            bIsTocCategoryUseSeparator = True
                        End If
                End Select
                crTocMenuItem = crTocMenuItem.NextSibling
            End While
        Next
    End Sub

    Public Sub HideEditorMenu()
        Me.mnuMainEditor.Hide()
    End Sub

    Private Sub Attach_Handle_MenuItem()
        ' Item states are not kept current continuously. They are recomputed by these handlers
        ' each time the matching drop-down opens.
        AddHandler mnuMainFile.OpeningDropDown, AddressOf Do_MnuMainFileOpening
        AddHandler mnuMainEdit.OpeningDropDown, AddressOf Do_MnuMainEditOpening
        AddHandler mnuMainView.OpeningDropDown, AddressOf Do_MnuMainViewOpening
        AddHandler mnuMainTools.OpeningDropDown, AddressOf Do_MnuMainToolsOpening

        ' map commands to menu items through the tags:
        mnuFileToc.Tag = mceCommands.cmdFileToc
        mnuFileExit.Tag = mceCommands.cmdFileExit
        mnuFileUpdate.Tag = mceCommands.cmdFileUpdate
        mnuFilePrintChapter.Tag = mceCommands.cmdFilePrintChapter
        mnuFilePrintBookmarked.Tag = mceCommands.cmdFilePrintBm
        AddHandler mnuFileUpdate.Click, AddressOf Do_MenuCommand
        AddHandler mnuFileToc.Click, AddressOf Do_MenuCommand
        AddHandler mnuFileExit.Click, AddressOf Do_MenuCommand
        AddHandler mnuFilePrintChapter.Click, AddressOf Do_MenuCommand
        AddHandler mnuFilePrintBookmarked.Click, AddressOf Do_MenuCommand

        mnuViewHistoryWin.Tag = mceCommands.cmdViewWinHistory
        mnuViewBookmarkWin.Tag = mceCommands.cmdViewWinBookmarks
        AddHandler mnuViewHistoryWin.Click, AddressOf Do_MenuCommand
        AddHandler mnuViewBookmarkWin.Click, AddressOf Do_MenuCommand

        mnuViewTitleChk.Tag = mceCommands.cmdViewPageTitleChk
        mnuViewMainTextChk.Tag = mceCommands.cmdViewPageTextChk
        mnuViewPathChk.Tag = mceCommands.cmdViewPagePathChk
        mnuViewNodeChapterChk.Tag = mceCommands.cmdViewNodeChapterChk
        ' Check items are routed to Do_ViewCheck rather than Do_MenuCommand, so the receiver also
        ' gets the checked state as text.
        AddHandler mnuViewTitleChk.Click, AddressOf Do_ViewCheck
        AddHandler mnuViewMainTextChk.Click, AddressOf Do_ViewCheck
        AddHandler mnuViewPathChk.Click, AddressOf Do_ViewCheck
        AddHandler mnuViewNodeChapterChk.Click, AddressOf Do_ViewCheck
        mnuViewNavigationChk.Tag = mceCommands.cmdViewPaneNavigationChk
        AddHandler mnuViewNavigationChk.Click, AddressOf Do_ViewCheck
        mnuViewBmTourChk.Tag = mceCommands.cmdViewBookmarkTourChk
        AddHandler mnuViewBmTourChk.Click, AddressOf Do_ViewCheck

        mnuEditAdd.Tag = mceCommands.cmdEditBmAdd
        AddHandler mnuEditAdd.Click, AddressOf Do_MenuCommand
        mnuEditOpenFolder.Tag = mceCommands.cmdOpenFolderBm
        AddHandler mnuEditOpenFolder.Click, AddressOf Do_MenuCommand

        ' mnuHelpComments is placed in the Edit bookmarks popup by Create_MenuEntries. Its tag is
        ' a Tools command.
        mnuHelpComments.Tag = mceCommands.cmdToolsContributePageComments
        AddHandler mnuHelpComments.Click, AddressOf Do_MenuCommand

        mnuHelpContents.Tag = mceCommands.cmdHelpTopics
        mnuHelpGlossary.Tag = mceCommands.cmdHelpGlossary
        mnuHelpAbout.Tag = mceCommands.cmdHelpAbout
        mnuHelpSupport.Tag = mceCommands.cmdHelpSupport
        mnuHelpWeb.Tag = mceCommands.cmdHelpWeb
        mnuHelpSuggest.Tag = mceCommands.cmdHelpSuggest
        mnuHelpAcknowledge.Tag = mceCommands.cmdHelpAckSeltezo
        mnuHelpPurchase.Tag = mceCommands.cmdHelpPurchase
        mnuHelpEnterLicence.Tag = mceCommands.cmdHelpEnterLicense
        AddHandler mnuHelpContents.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpGlossary.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpAbout.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpSupport.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpWeb.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpSuggest.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpAcknowledge.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpPurchase.Click, AddressOf Do_MenuCommand
        AddHandler mnuHelpEnterLicence.Click, AddressOf Do_MenuCommand

        mnuOptionsFonts.Tag = mceCommands.cmdOptFonts
        mnuOptionsPageIdChk.Tag = mceCommands.cmdOptPageIdChk
        mnuOptionsGlossaryChk.Tag = mceCommands.cmdOptPageGlossaryChk
        AddHandler mnuOptionsFonts.Click, AddressOf Do_MenuCommand
        AddHandler mnuOptionsPageIdChk.Click, AddressOf Do_ViewCheck
        AddHandler mnuOptionsGlossaryChk.Click, AddressOf Do_ViewCheck
    End Sub

    ''' <summary>
    ''' This method mirrors Attach_Handle_MenuItem, including the per-entry chapter handlers added
    ''' by AddChapterMenu. RemoveHandler only detaches a delegate that matches the one added for the
    ''' same event and method. Me_Disposed calls this method while the fields still refer to the
    ''' items.
    ''' </summary>
    Private Sub Detach_Handle_MenuItem()
        RemoveHandler mnuMainFile.OpeningDropDown, AddressOf Do_MnuMainFileOpening
        RemoveHandler mnuMainEdit.OpeningDropDown, AddressOf Do_MnuMainEditOpening
        RemoveHandler mnuMainView.OpeningDropDown, AddressOf Do_MnuMainViewOpening
        RemoveHandler mnuMainTools.OpeningDropDown, AddressOf Do_MnuMainToolsOpening
        ' TOC Menu Items:
        Dim itemTocSubCategory As MenuItem
        ' Chapter categories start after mnuFileToc and its separator, the same starting index
        ' that AddChapterMenu uses.
        Dim nItemIndex As Integer = 2
        Dim itemTocCategoryParent As SmartItem
        Dim itemTocCategory As PopupMenuItem

        If nItemIndex < mnuFileChapter.Items.Count Then
            itemTocCategoryParent = mnuFileChapter.Items(nItemIndex)
        End If
        ' The walk stops at the first item that is not a popup, or when the index passes the end
        ' of the collection.
        While TypeOf itemTocCategoryParent Is PopupMenuItem
            itemTocCategory = CType(itemTocCategoryParent, PopupMenuItem)
            nItemIndex = nItemIndex + 1
            For Each itemTocSubCategory In itemTocCategory.Items
                ' Separators are skipped because AddChapterMenu never attached a Click handler to
                ' them.
                If Not TypeOf itemTocSubCategory Is SeparatorMenuItem Then
                    RemoveHandler itemTocSubCategory.Click, AddressOf Do_FileChapter
                End If
            Next
            ' The bounds check keeps the index from running past the end once the last category
            ' has been processed.
            If nItemIndex < mnuFileChapter.Items.Count Then
                itemTocCategoryParent = mnuFileChapter.Items(nItemIndex)
            Else
                itemTocCategoryParent = Nothing
            End If
        End While
        ' File Menu Items:
        RemoveHandler mnuFileUpdate.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuFileToc.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuFileExit.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuFilePrintChapter.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuFilePrintBookmarked.Click, AddressOf Do_MenuCommand
        ' View Menu Items:
        RemoveHandler mnuViewHistoryWin.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuViewBookmarkWin.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuViewNavigationChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuViewBmTourChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuViewTitleChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuViewMainTextChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuViewPathChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuViewNodeChapterChk.Click, AddressOf Do_ViewCheck
        ' Edit Menu Items:
        RemoveHandler mnuEditAdd.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuEditOpenFolder.Click, AddressOf Do_MenuCommand
        ' Tools Menu Items:
        RemoveHandler mnuHelpComments.Click, AddressOf Do_MenuCommand
        ' Help Menu Items:
        RemoveHandler mnuHelpContents.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpGlossary.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpAbout.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpSupport.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpWeb.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpSuggest.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpAcknowledge.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpPurchase.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuHelpEnterLicence.Click, AddressOf Do_MenuCommand
        ' options menu commands:
        RemoveHandler mnuOptionsFonts.Click, AddressOf Do_MenuCommand
        RemoveHandler mnuOptionsPageIdChk.Click, AddressOf Do_ViewCheck
        RemoveHandler mnuOptionsGlossaryChk.Click, AddressOf Do_ViewCheck
    End Sub

    ''' <summary>
    ''' Builds every item, sets the initial enabled states and images, and then assembles the tree
    ''' from the leaves upward. Child items are grouped into popups, popups into main entries, and
    ''' main entries into the bar. Captions are string members that are in scope through the
    ''' imports.
    ''' </summary>
    Private Sub Create_MenuEntries()
        ' construct value objects for menu items:
        ' Main Menu Entries:
        Me.mnuMainFile = New MainMenuItem(StrMenuItemFile2)
        Me.mnuMainEdit = New MainMenuItem(StrMenuTextEdit)
        Me.mnuMainView = New MainMenuItem(StrMenuItemView)
        Me.mnuMainTools = New MainMenuItem(StrMenuTextTools2)
        Me.mnuMainHelp = New MainMenuItem(StrMenuItemHelp)
        ' File Menu Items:
        Me.mnuFileChapter = New PopupMenuItem(StrMenuTextChapter)
        Me.mnuFileToc = New MenuItem(StrMenuItemHome)
        Me.mnuFileUpdate = New MenuItem(StrMenuTextOpenChapterBook)
        Me.mnuFilePrintChapter = New MenuItem(StrMenuTextPrintChapter)
        Me.mnuFilePrintBookmarked = New MenuItem(StrMenuTextPrintBookmarked)
        Me.mnuFileExit = New MenuItem(StrMenuItemExit)
        ' Edit Menu Items:
        Me.mnuEditAdd = New MenuItem(StrMenuTextAddBookmark)
        Me.mnuEditOpenFolder = New MenuItem(StrMenuTextOpenFolderBookmark)
        Me.mnuEditChapters = New PopupMenuItem(StrMenuTextChapter)
        Me.mnuEditBookmarks = New PopupMenuItem(StrMenuTextBookmark)
        Me.mnuHelpComments = New MenuItem(StrMenuTextContributeComment)
        ' View Menu Items:
        Me.mnuViewHistoryWin = New MenuItem(StrMenuTextHistory)
        Me.mnuViewBookmarkWin = New MenuItem(StrMenuTextBookmarks)
        Me.mnuViewNavigationChk = New CheckMenuItem(StrMenuTextPane)
        Me.mnuViewPathChk = New CheckMenuItem(StrMenuTextPath)
        Me.mnuViewNodeChapterChk = New CheckMenuItem(StrMenuTextNodeChapter)
        Me.mnuViewTitleChk = New CheckMenuItem(StrMenuTextTitle)
        Me.mnuViewMainTextChk = New CheckMenuItem(StrMenuTextContent)
        Me.mnuViewBmTourChk = New CheckMenuItem(StrMenuTextBookmarkTour)
        ' Tool Menu Items:
        Me.mnuOptionsFonts = New MenuItem(StrMenuTextFonts)
        Me.mnuOptionsPageIdChk = New CheckMenuItem(StrMenuTextPageID)
        Me.mnuOptionsGlossaryChk = New CheckMenuItem(StrMenuTextGlossary)
        ' Help Menu Items:
        Me.mnuHelpContents = New MenuItem(StrMenuItemHelpTopics)
        Me.mnuHelpGlossary = New MenuItem(StrMenuTextGlossary)
        Me.mnuHelpSupport = New MenuItem(StrMenuTextSupport)
        Me.mnuHelpWeb = New MenuItem(StrMenuTextVisitWebsite)
        Me.mnuHelpSuggest = New MenuItem(StrMenuTextSuggestTitles)
        Me.mnuHelpAcknowledge = New MenuItem(StrMenuItemAcknowledgement)
        Me.mnuHelpAbout = New MenuItem(StrMenuItemAbout)
        Me.mnuHelpPurchase = New MenuItem(StrMenuTextBuy)
        Me.mnuHelpEnterLicence = New MenuItem(StrMenuTextNewLicence)
        Me.mnuHelpLicense = New PopupMenuItem(StrMenuItemLicence)
        ' disable "add to bookmark" menu item here
        Me.mnuEditAdd.Enabled = False
        ' disable "open folder" menu item here as well
        Me.mnuEditOpenFolder.Enabled = False

        ' Only the Minimus level changes anything here: it disables entering a licence. Opt1 and
        ' Opt2 leave the defaults that were set above.
        Select Case mccSecurityLevels.GetGuiBuildSecurity()
            Case mccSecurityLevels.mceGuiSecLevel.Minimus
                Me.mnuHelpEnterLicence.Enabled = False
            Case mccSecurityLevels.mceGuiSecLevel.Opt1

            Case mccSecurityLevels.mceGuiSecLevel.Opt2

        End Select
        ' give a mark to the menu which is always enabled
        Me.mnuFileUpdate.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpComments.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpWeb.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpSupport.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpSuggest.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpAcknowledge.ImageIndex = C_ImageIndexEmpty
        Me.mnuHelpLicense.ImageIndex = C_ImageIndexEmpty

        ' These two items use the second and third images that Create_MenuItems added, rather than
        ' the empty image at index 0.
        Me.mnuHelpPurchase.ImageIndex = Me.C_ImageIndexClosed
        Me.mnuHelpEnterLicence.ImageIndex = Me.C_ImageIndexOpen

        ' create separators that are to be re-used ( this allows to map the menu item ):
        Dim separatorMenuFile1 As New SeparatorMenuItem()
        Dim separatorMenuFile2 As New SeparatorMenuItem()
        Dim separatorMenuFile3 As New SeparatorMenuItem()
        Dim separatorMenuOptions1 As New SeparatorMenuItem()
        Dim separatorMenuView3 As New SeparatorMenuItem()
        Dim separatorMenuView2 As New SeparatorMenuItem()
        Dim separatorMenuHelp3 As New SeparatorMenuItem()
        Dim separatorMenuHelp4 As New SeparatorMenuItem()
        Dim separatorMenuHelp5 As New SeparatorMenuItem()
        Dim separatorMenuHelp6 As New SeparatorMenuItem()
        ' create the hierarchy/structure of sub menus:
        ' part 1: group the leaves into parenting menu items, until root level has been reached.

        Me.mnuFileChapter.Items.AddRange(New SmartItem() {Me.mnuFileToc, separatorMenuFile1})
        Me.mnuEditChapters.Items.AddRange(New SmartItem() {mnuEditAdd, mnuEditOpenFolder})
        Me.mnuEditBookmarks.Items.AddRange(New SmartItem() {mnuHelpComments})
        ' part 2: construct the root menu item and group in the parenting menu items to it
        Me.mnuMainFile.Items.AddRange(New SmartItem() {Me.mnuFileChapter, Me.mnuFilePrintChapter, _
                                                   Me.mnuFilePrintBookmarked, separatorMenuFile2, _
                                                   Me.mnuFileUpdate, _
                                                   separatorMenuFile3, Me.mnuFileExit})
        Me.mnuMainEdit.Items.AddRange(New SmartItem() {Me.mnuEditChapters, Me.mnuEditBookmarks})

        ' The View menu also holds the page-ID and glossary check items. This is why
        ' Enable_ViewItems and ManageViewMenu set their state along with the view options.
        Me.mnuMainView.Items.AddRange(New SmartItem() {Me.mnuViewHistoryWin, Me.mnuViewBookmarkWin, mnuViewBmTourChk, separatorMenuView2, mnuViewNavigationChk, separatorMenuView3, Me.mnuViewNodeChapterChk, Me.mnuViewPathChk, Me.mnuViewTitleChk, Me.mnuViewMainTextChk, Me.mnuOptionsPageIdChk, separatorMenuOptions1, Me.mnuOptionsGlossaryChk})
        Me.mnuMainTools.Items.AddRange(New SmartItem() {Me.mnuOptionsFonts})
        Me.mnuHelpLicense.Items.AddRange(New SmartItem() {Me.mnuHelpWeb, Me.mnuHelpSupport, separatorMenuHelp3, Me.mnuHelpSuggest, separatorMenuHelp4, Me.mnuHelpAcknowledge})
        ' mnuMainEditor is not added here. Only these five main entries go on the bar.
        Me.mnuMainHelp.Items.AddRange(New SmartItem() {Me.mnuHelpContents, Me.mnuHelpGlossary, Me.mnuHelpLicense, separatorMenuHelp5, Me.mnuHelpPurchase, Me.mnuHelpEnterLicence, separatorMenuHelp6, Me.mnuHelpAbout})

        ' part 3: set the background color of the menu bar
        Me.BackColor = Color.WhiteSmoke
        ' With docking off, the bar keeps the fixed size that Me_Resize applies instead of
        ' stretching to the parent.
        Me.Dock = DockStyle.None

        ' Fore color is used for the text inside the menus.
        Me.ForeColor = Color.FromArgb(0, 0, 64)
        ' part 4: map the root menu entry to the menu bar

        ' add the main menu entries into the content pane of the toolbar:
        Me.Items.AddRange(New SmartItem() {Me.mnuMainFile, Me.mnuMainEdit, Me.mnuMainView, Me.mnuMainTools, Me.mnuMainHelp})
    End Sub
    ' **************************** mouse and keyboard management **************************

    Private Sub ManageFileMenu()
        ' This runs on each opening of the File menu. It requires the bar to sit inside a
        ' top-level control of type FG; otherwise the CType below fails.
        Dim bBookOrTocActive As Boolean
        Dim MyParent As FG
        MyParent = CType(Me.TopLevelControl, FG)
        ' The TOC entries are enabled when TE() returns False.
        bBookOrTocActive = Not MyParent.TE()
        Me.Enable_TocChapters(bBookOrTocActive)
        ' Print chapter is enabled only while TJ() equals FH.EH.C.
        Me.mnuFilePrintChapter.Enabled = MyParent.TJ() = FH.EH.C
        ' Print bookmarked is enabled only when YF.D holds at least one element.
        Me.mnuFilePrintBookmarked.Enabled = (YF.D.Count > 0)
        ' mapping of any engine state requiring changes:
        Select Case MyParent.TJ()
            Case FH.EH.A, FH.EH.C
                ' no additional implementation required
        End Select
    End Sub

    ''' <summary>
    ''' Sets mnuFileToc from the flag, then walks the chapter popups from index 2, in the same way
    ''' as Detach_Handle_MenuItem.
    ''' </summary>
    Private Sub Enable_TocChapters(ByVal bEnable As Boolean)
        Me.mnuFileToc.Enabled = bEnable
        Dim nItemIndex As Integer = 2
        Dim itemTocCategory As PopupMenuItem

        Dim itemTocSub As SmartItem = Nothing
        If nItemIndex < mnuFileChapter.Items.Count Then
            itemTocSub = mnuFileChapter.Items(nItemIndex)
        End If
        While TypeOf itemTocSub Is PopupMenuItem
            itemTocCategory = CType(itemTocSub, PopupMenuItem)
            nItemIndex = nItemIndex + 1
            For Each ndTocSub As MenuItem In itemTocCategory.Items
                ' Items with no tag keep their current state. Tagged entries follow the rule
                ' below.
                If Not ndTocSub.Tag Is Nothing Then
                    Dim sTag As String = CType(ndTocSub.Tag, String)
                    ' The comparison ignores case, because the tag is lowered first. For example,
                    ' a tag that starts with the flag text "False" (entry not disabled) qualifies.
                    ' An entry is enabled only when both this test and bEnable are true.
                    Dim bEnableMenuEntry As Boolean = sTag.ToLower.StartsWith(Boolean.FalseString.ToLower)
                    ndTocSub.Enabled = bEnable And bEnableMenuEntry
                End If
            Next
            If nItemIndex < mnuFileChapter.Items.Count Then
                itemTocSub = mnuFileChapter.Items(nItemIndex)
            Else
                itemTocSub = Nothing
            End If
        End While
    End Sub

    ''' <summary>
    ''' This switches only the check items. The history, bookmark window and bookmark tour items are
    ''' left unchanged.
    ''' </summary>
    Private Sub Enable_ViewItems(ByVal bEnable As Boolean)
        Me.mnuViewNavigationChk.Enabled = bEnable
        ' dim checkbox menu entries:
        Me.mnuViewTitleChk.Enabled = bEnable
        Me.mnuViewMainTextChk.Enabled = bEnable
        Me.mnuViewPathChk.Enabled = bEnable
        Me.mnuViewNodeChapterChk.Enabled = bEnable
        Me.mnuOptionsPageIdChk.Enabled = bEnable
        Me.mnuOptionsGlossaryChk.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' This runs on each opening of the View menu. Enabled states follow TJ(), and the check marks
    ''' are then copied from the FG form.
    ''' </summary>
    Private Sub ManageViewMenu()
        Dim MyParent As FG
        MyParent = CType(Me.TopLevelControl, FG)
        ' Only A (no worker) and C (chapter) are handled. For any other value of TJ(), the enabled states
        ' stay as they were last set.
        Select Case MyParent.TJ()
            Case FH.EH.A
                ' disable all view menu entries:
                Me.Enable_ViewItems(False)
            Case FH.EH.C
                ' enable all view menu entries:
                Me.Enable_ViewItems(True)
        End Select
        ' set the checkbox state accordingly:
        Me.mnuViewBmTourChk.Checked = MyParent.CG()
        ' Only bit 0 of DK() is read, and it sets the navigation check.
        Dim brViewOptionsNavPane As BitArray = MyParent.DK()
        Me.mnuViewNavigationChk.Checked = brViewOptionsNavPane.Get(0)
        ' Bits 0 to 3 of EK() map, in order, to the title, main text, path and node chapter
        ' checks. The array must hold at least four bits, or Get throws.
        Dim brViewOptionsMainWnd As BitArray = MyParent.EK()
        Me.mnuViewTitleChk.Checked = brViewOptionsMainWnd.Get(0)
        Me.mnuViewMainTextChk.Checked = brViewOptionsMainWnd.Get(1)
        Me.mnuViewPathChk.Checked = brViewOptionsMainWnd.Get(2)
        Me.mnuViewNodeChapterChk.Checked = brViewOptionsMainWnd.Get(3)
        ' forward page view options to menu items:
        Me.mnuOptionsPageIdChk.Checked = MyParent.UJ().Visible
        Me.mnuOptionsGlossaryChk.Checked = MyParent.UJ().ShowPageDimensions
    End Sub

    ''' <summary>
    ''' Builds the captions of mnuEditAdd and mnuHelpComments from the kind returned by OB() and the
    ''' text returned by RB(). Kinds not listed keep the "SMARTMenuText" placeholders.
    ''' </summary>
    Private Sub ModifyAddBookMarkMenu(ByVal CurrentBookmark As DC, _
                                      ByVal nNumSelectedBookmark As Integer)
        Dim sMenuText As String
        Dim sMenuBmText As String
        sMenuText = "SMARTMenuText"
        sMenuBmText = "SMARTMenuText"

        Select Case CurrentBookmark.OB()
            Case DC.f.C
                sMenuText = "Page"
                sMenuBmText = "Page"
            ' Kinds I and J produce the same captions.
            Case DC.f.I
                sMenuText = CurrentBookmark.RB()
                sMenuBmText = "chapter:" & CurrentBookmark.RB()
            Case DC.f.J
                sMenuText = CurrentBookmark.RB()
                sMenuBmText = "chapter:" & CurrentBookmark.RB()
            Case DC.f.M
                Dim sNodeTitle As String = CurrentBookmark.RB()
                ' The count is appended only when it is not 1. For example, with title "T" and a
                ' count of 3, the text becomes "T", then MSG_SEL_FOLLOW1, then "3", then
                ' MSG_SEL_FOLLOW2.
                If nNumSelectedBookmark <> 1 Then
                    sNodeTitle = sNodeTitle & mccConst.MSG_SEL_FOLLOW1 & nNumSelectedBookmark.ToString _
                                 & mccConst.MSG_SEL_FOLLOW2
                End If
                sMenuText = sNodeTitle
                sMenuBmText = "chapter:" & sNodeTitle
        End Select
        ' set the new text to the click event menu item:
        Dim strMenuText As String = "SMART Add to Chapters - [" + sMenuText + "]"
        Dim strMenuBmText As String = "SMART Add to Bookmarks - " + sMenuBmText
        Me.mnuEditAdd.Text = strMenuText
        Me.mnuHelpComments.Text = strMenuBmText
    End Sub

    ''' <summary>
    ''' This runs on each opening of the Edit menu. It renames the items from the values of VJ() and
    ''' YJ() and then sets the add item's enabled state.
    ''' </summary>
    Private Sub ManageEditMenu()
        Dim MyParent As FG
        MyParent = CType(Me.TopLevelControl, FG)
        Dim CurrentBookmark As DC
        CurrentBookmark = MyParent.VJ()
        Dim iSelectedBookmark As Integer
        iSelectedBookmark = MyParent.YJ()
        ' change the menu item name according to the selected chapter:
        Me.ModifyAddBookMarkMenu(CurrentBookmark, iSelectedBookmark)
        ' view options operations requiring changes on the menu item:
        Me.mnuEditAdd.Enabled = False
    End Sub

    Private Sub ManageToolsMenu()

    End Sub

    Private Sub ManageHelpMenu()

    End Sub
    ' *************************************************************************************
    ' ******************************* Call back and Events ********************************
    Private Sub Do_FileChapter(ByVal sender As Object, ByVal e As SmartItemClickEventArgs)
        ' The tag was built by AddChapterMenu, and only the part after the first separator is
        ' reported. If no separator is found, IndexOf returns -1 and Substring(0) passes the whole
        ' tag through. Because only the first separator is used, a path that contains the
        ' separator stays intact.
        Dim item As MenuItem = CType(sender, MenuItem)
        Dim StrFile As String = CType(item.Tag, String)
        Dim nIndex As Integer = StrFile.IndexOf(mccConst.C_TOC_NODE_PATH_SEPARATOR)
        StrFile = StrFile.Substring(nIndex + 1)
        RaiseEvent mnuCommand(mceCommands.cmdFileChapter, StrFile)
    End Sub


    Private Sub Do_MenuCommand(ByVal sender As Object, ByVal e As SmartItemClickEventArgs)
        ' The tag is unboxed back to the mceCommands value set in Attach_Handle_MenuItem. The
        ' argument is always empty for these items.
        Dim item As MenuItem = CType(sender, MenuItem)
        Dim eCmd As mceCommands = CType(item.Tag, mceCommands)
        RaiseEvent mnuCommand(eCmd, "")
    End Sub

    Private Sub Do_ViewCheck(ByVal sender As Object, ByVal e As SmartItemClickEventArgs)
        Dim item As CheckMenuItem = CType(sender, CheckMenuItem)
        Dim eCmd As mceCommands = CType(item.Tag, mceCommands)
        ' The Checked value as read during the click is reported as "True" or "False", which is
        ' Boolean.ToString in the current culture.
        Dim bChecked As Boolean = item.Checked
        Dim strChecked As String = bChecked.ToString
        RaiseEvent mnuCommand(eCmd, strChecked)
    End Sub

    Private Sub Do_MnuMainFileOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ManageFileMenu()
    End Sub

    Private Sub Do_MnuMainEditOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ManageEditMenu()
    End Sub

    Private Sub Do_MnuMainViewOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ManageViewMenu()
    End Sub

    Private Sub Do_MnuMainToolsOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ManageToolsMenu()
    End Sub

    Private Sub Do_MnuMainHelpOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ManageHelpMenu()
    End Sub
    ' *************************************************************************************
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'The default width is too big. So you need define it're width yourself e.G:
        Me.Width = C_MENU_WIDTH
        Me.Height = C_MENU_HEIGHT
    End Sub

    ' Dispose:
    Private Sub Me_Disposed()
        ' release child references:
        Me.Detach_Handle_MenuItem()

        ' Detach_Handle_MenuItem must run before the fields are cleared, because it reads them to
        ' remove handlers. Each item is then disposed and its field set to Nothing so it is not
        ' touched again.
        Me.mnuFileToc.Dispose()
        Me.mnuFileToc = Nothing

        Me.mnuFileUpdate.Dispose()
        Me.mnuFileUpdate = Nothing

        Me.mnuFilePrintChapter.Dispose()
        Me.mnuFilePrintChapter = Nothing

        Me.mnuFilePrintBookmarked.Dispose()
        Me.mnuFilePrintBookmarked = Nothing

        Me.mnuFileExit.Dispose()
        Me.mnuFileExit = Nothing

        Me.mnuFileChapter.Dispose()
        Me.mnuFileChapter = Nothing

        Me.mnuEditAdd.Dispose()
        Me.mnuEditAdd = Nothing

        Me.mnuEditOpenFolder.Dispose()
        Me.mnuEditOpenFolder = Nothing

        Me.mnuHelpComments.Dispose()
        Me.mnuHelpComments = Nothing

        Me.mnuEditChapters.Dispose()
        Me.mnuEditChapters = Nothing

        Me.mnuEditBookmarks.Dispose()
        Me.mnuEditBookmarks = Nothing

        Me.mnuViewHistoryWin.Dispose()
        Me.mnuViewHistoryWin = Nothing

        Me.mnuViewBookmarkWin.Dispose()
        Me.mnuViewBookmarkWin = Nothing

        Me.mnuViewNavigationChk.Dispose()
        Me.mnuViewNavigationChk = Nothing

        Me.mnuViewNodeChapterChk.Dispose()
        Me.mnuViewNodeChapterChk = Nothing

        Me.mnuViewPathChk.Dispose()
        Me.mnuViewPathChk = Nothing

        Me.mnuViewTitleChk.Dispose()
        Me.mnuViewTitleChk = Nothing

        Me.mnuViewMainTextChk.Dispose()
        Me.mnuViewMainTextChk = Nothing

        Me.mnuViewBmTourChk.Dispose()
        Me.mnuViewBmTourChk = Nothing

        Me.mnuOptionsFonts.Dispose()
        Me.mnuOptionsFonts = Nothing

        Me.mnuOptionsPageIdChk.Dispose()
        Me.mnuOptionsPageIdChk = Nothing

        Me.mnuOptionsGlossaryChk.Dispose()
        Me.mnuOptionsGlossaryChk = Nothing

        Me.mnuHelpContents.Dispose()
        Me.mnuHelpContents = Nothing

        Me.mnuHelpGlossary.Dispose()
        Me.mnuHelpGlossary = Nothing

        Me.mnuHelpSupport.Dispose()
        Me.mnuHelpSupport = Nothing

        Me.mnuHelpWeb.Dispose()
        Me.mnuHelpWeb = Nothing

        Me.mnuHelpSuggest.Dispose()
        Me.mnuHelpSuggest = Nothing

        Me.mnuHelpAcknowledge.Dispose()
        Me.mnuHelpAcknowledge = Nothing

        Me.mnuHelpAbout.Dispose()
        Me.mnuHelpAbout = Nothing

        Me.mnuHelpLicense.Dispose()
        Me.mnuHelpLicense = Nothing

        Me.mnuHelpPurchase.Dispose()
        Me.mnuHelpPurchase = Nothing

        Me.mnuHelpEnterLicence.Dispose()
        Me.mnuHelpEnterLicence = Nothing

        Me.mnuMainFile.Dispose()
        Me.mnuMainFile = Nothing

        Me.mnuMainEdit.Dispose()
        Me.mnuMainEdit = Nothing

        Me.mnuMainView.Dispose()
        Me.mnuMainView = Nothing

        Me.mnuMainTools.Dispose()
        Me.mnuMainTools = Nothing

        Me.mnuMainHelp.Dispose()
        Me.mnuMainHelp = Nothing

        ' The image list is disposed after every item that refers to it by index.
        m_ImageList.Dispose()
        m_ImageList = Nothing
    End Sub
    ' ********************************* Public Definitions ********************************
    Public Delegate Sub mnuCommandEventHandler(ByVal eCmd As mceCommands, ByVal arg As String)

    ''' <summary>
    ''' Values travel through item Tags and come back unchanged as the first argument of mnuCommand.
    ''' Receivers tell commands apart by these values, so each must stay distinct.
    ''' </summary>
    Public Enum mceCommands
        cmdNone = 0
        ' File-menu command list:
        cmdFileExit = 10
        cmdFileToc = 11
        cmdFileChapter = 12
        cmdFileUpdate = 13
        cmdFilePrintBm = 140
        cmdFilePrintChapter = 141
        ' View-menu command list:
        cmdViewWinSearch = 21
        cmdViewWinHistory = 22
        cmdViewWinBookmarks = 23
        cmdViewPageTitleChk = 251
        cmdViewPageTextChk = 252
        cmdViewPagePathChk = 253
        cmdViewNodeChapterChk = 254
        cmdViewPaneNavigationChk = 261
        cmdViewBookmarkTourChk = 262
        ' Edit-menu command list:
        cmdEditBmAdd = 31
        ' Tools-menu command list:
        cmdToolsContributePageComments = 320
        ' Editor menu command list:
        cmdEditorCreateMiscFiles = 381
        cmdEditorExtractText1 = 3831
        cmdEditorExtractText2 = 3832
        cmdEditorExtractText3 = 3833
        cmdEditorIsShowNonFinalChk = 3841
        cmdEditorIsReportMissingVoiceChk = 3842
        cmdEditorHelp = 385
        cmdEditorHide = 386
        ' Help-menu command list:
        cmdHelpTopics = 41
        cmdHelpGlossary = 42
        cmdHelpAbout = 43
        cmdHelpSupport = 44
        cmdHelpWeb = 45
        cmdHelpSuggest = 46
        cmdHelpAckSeltezo = 47
        cmdHelpPurchase = 48
        cmdHelpEnterLicense = 49
        ' options menu commands:
        cmdOptFonts = 51
        cmdOptPageIdChk = 52
        cmdOptPageGlossaryChk = 55
        ' accessory menu commands:
        cmdOpenFolderBm = 61
    End Enum

End Class
