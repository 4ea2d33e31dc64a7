''' <summary>
''' Named entries of the hidden string table: each ErNNNN is A.EM.C(NNNN).
''' </summary>
Namespace Global.Telsavex.mc

    Public Module mcStrings

        Public ReadOnly Er705 As String = A.EM.C(705)
        Public ReadOnly Er5360 As String = A.EM.C(5360)
        Public ReadOnly Er6409 As String = A.EM.C(6409)
        Public ReadOnly Er7715 As String = A.EM.C(7715)
        Public ReadOnly Er7802 As String = A.EM.C(7802)
        Public ReadOnly Er8447 As String = A.EM.C(8447)
        Public ReadOnly Er9740 As String = A.EM.C(9740)
        Public ReadOnly Er9867 As String = A.EM.C(9867)
        Public ReadOnly Er10188 As String = A.EM.C(10188)
        Public ReadOnly Er10556 As String = A.EM.C(10556)
        Public ReadOnly Er10615 As String = A.EM.C(10615)
        Public ReadOnly Er13510 As String = A.EM.C(13510)
        Public ReadOnly Er15836 As String = A.EM.C(15836)
        Public ReadOnly Er16322 As String = A.EM.C(16322)
        Public ReadOnly Er21545 As String = A.EM.C(21545)
        Public ReadOnly Er21550 As String = A.EM.C(21550)
        Public ReadOnly Er21557 As String = A.EM.C(21557)
        Public ReadOnly Er21562 As String = A.EM.C(21562)
        Public ReadOnly Er21593 As String = A.EM.C(21593)
        Public ReadOnly Er21610 As String = A.EM.C(21610)
        Public ReadOnly Er21627 As String = A.EM.C(21627)
        Public ReadOnly Er21654 As String = A.EM.C(21654)
        Public ReadOnly Er21669 As String = A.EM.C(21669)
        Public ReadOnly Er21678 As String = A.EM.C(21678)
        Public ReadOnly Er21698 As String = A.EM.C(21698)
        Public ReadOnly Er21704 As String = A.EM.C(21704)
        Public ReadOnly Er21730 As String = A.EM.C(21730)
        Public ReadOnly Er21734 As String = A.EM.C(21734)
        Public ReadOnly Er21738 As String = A.EM.C(21738)
        Public ReadOnly Er21742 As String = A.EM.C(21742)
        Public ReadOnly Er21743 As String = A.EM.C(21743)
        Public ReadOnly Er21756 As String = A.EM.C(21756)
        Public ReadOnly Er21761 As String = A.EM.C(21761)
        Public ReadOnly Er21766 As String = A.EM.C(21766)
        Public ReadOnly Er21771 As String = A.EM.C(21771)
        Public ReadOnly Er21776 As String = A.EM.C(21776)
        Public ReadOnly Er21781 As String = A.EM.C(21781)
        Public ReadOnly Er21786 As String = A.EM.C(21786)
        Public ReadOnly Er21791 As String = A.EM.C(21791)
        Public ReadOnly Er21796 As String = A.EM.C(21796)
        Public ReadOnly Er21801 As String = A.EM.C(21801)
        Public ReadOnly Er21806 As String = A.EM.C(21806)
        Public ReadOnly Er21811 As String = A.EM.C(21811)
        Public ReadOnly Er21816 As String = A.EM.C(21816)
        Public ReadOnly Er21821 As String = A.EM.C(21821)
        Public ReadOnly Er21826 As String = A.EM.C(21826)
        Public ReadOnly Er21831 As String = A.EM.C(21831)
        Public ReadOnly Er21836 As String = A.EM.C(21836)
        Public ReadOnly Er21841 As String = A.EM.C(21841)
        Public ReadOnly Er21846 As String = A.EM.C(21846)
        Public ReadOnly Er21851 As String = A.EM.C(21851)
        Public ReadOnly Er21856 As String = A.EM.C(21856)
        Public ReadOnly Er21861 As String = A.EM.C(21861)
        Public ReadOnly Er21866 As String = A.EM.C(21866)
        Public ReadOnly Er21871 As String = A.EM.C(21871)
        Public ReadOnly Er21876 As String = A.EM.C(21876)
        Public ReadOnly Er21881 As String = A.EM.C(21881)
        Public ReadOnly Er21886 As String = A.EM.C(21886)
        Public ReadOnly Er21891 As String = A.EM.C(21891)
        Public ReadOnly Er21896 As String = A.EM.C(21896)
        Public ReadOnly Er21901 As String = A.EM.C(21901)
        Public ReadOnly Er21906 As String = A.EM.C(21906)
        Public ReadOnly Er21911 As String = A.EM.C(21911)
        Public ReadOnly Er21916 As String = A.EM.C(21916)
        Public ReadOnly Er21921 As String = A.EM.C(21921)
        Public ReadOnly Er21926 As String = A.EM.C(21926)
        Public ReadOnly Er21931 As String = A.EM.C(21931)
        Public ReadOnly Er21936 As String = A.EM.C(21936)
        Public ReadOnly Er21941 As String = A.EM.C(21941)
        Public ReadOnly Er21946 As String = A.EM.C(21946)
        Public ReadOnly Er21951 As String = A.EM.C(21951)
        Public ReadOnly Er21956 As String = A.EM.C(21956)
        Public ReadOnly Er21961 As String = A.EM.C(21961)
        Public ReadOnly Er21966 As String = A.EM.C(21966)
        Public ReadOnly Er21971 As String = A.EM.C(21971)
        Public ReadOnly Er21976 As String = A.EM.C(21976)
        Public ReadOnly Er21981 As String = A.EM.C(21981)
        Public ReadOnly Er21986 As String = A.EM.C(21986)
        Public ReadOnly Er21991 As String = A.EM.C(21991)
        Public ReadOnly Er21996 As String = A.EM.C(21996)
        Public ReadOnly Er22001 As String = A.EM.C(22001)
        Public ReadOnly Er22006 As String = A.EM.C(22006)
        Public ReadOnly Er22011 As String = A.EM.C(22011)
        Public ReadOnly Er22016 As String = A.EM.C(22016)
        Public ReadOnly Er22019 As String = A.EM.C(22019)
        Public ReadOnly Er22032 As String = A.EM.C(22032)
        Public ReadOnly Er22041 As String = A.EM.C(22041)
        Public ReadOnly Er22062 As String = A.EM.C(22062)
        Public ReadOnly Er22089 As String = A.EM.C(22089)
        Public ReadOnly Er22104 As String = A.EM.C(22104)
        Public ReadOnly Er22125 As String = A.EM.C(22125)
        Public ReadOnly Er22140 As String = A.EM.C(22140)
        Public ReadOnly Er22161 As String = A.EM.C(22161)
        Public ReadOnly Er22174 As String = A.EM.C(22174)
        Public ReadOnly Er22193 As String = A.EM.C(22193)
        Public ReadOnly Er22214 As String = A.EM.C(22214)
        Public ReadOnly Er22243 As String = A.EM.C(22243)
        Public ReadOnly Er22258 As String = A.EM.C(22258)
        Public ReadOnly Er22291 As String = A.EM.C(22291)
        Public ReadOnly Er22300 As String = A.EM.C(22300)
        Public ReadOnly Er22311 As String = A.EM.C(22311)
        Public ReadOnly Er22318 As String = A.EM.C(22318)
        Public ReadOnly Er22335 As String = A.EM.C(22335)
        Public ReadOnly Er22366 As String = A.EM.C(22366)
        Public ReadOnly Er22387 As String = A.EM.C(22387)
        Public ReadOnly Er22396 As String = A.EM.C(22396)
        Public ReadOnly Er22401 As String = A.EM.C(22401)
        Public ReadOnly Er22410 As String = A.EM.C(22410)
        Public ReadOnly Er22415 As String = A.EM.C(22415)
        Public ReadOnly Er22420 As String = A.EM.C(22420)
        Public ReadOnly Er22439 As String = A.EM.C(22439)
        Public ReadOnly Er22448 As String = A.EM.C(22448)
        Public ReadOnly Er22461 As String = A.EM.C(22461)
        Public ReadOnly Er22468 As String = A.EM.C(22468)
        Public ReadOnly Er22475 As String = A.EM.C(22475)
        Public ReadOnly Er22482 As String = A.EM.C(22482)
        Public ReadOnly Er22495 As String = A.EM.C(22495)
        Public ReadOnly Er22514 As String = A.EM.C(22514)
        Public ReadOnly Er22549 As String = A.EM.C(22549)
        Public ReadOnly Er22588 As String = A.EM.C(22588)
        Public ReadOnly Er22613 As String = A.EM.C(22613)
        Public ReadOnly Er22640 As String = A.EM.C(22640)
        Public ReadOnly Er22657 As String = A.EM.C(22657)
        Public ReadOnly Er22682 As String = A.EM.C(22682)
        Public ReadOnly Er22713 As String = A.EM.C(22713)
        Public ReadOnly Er22774 As String = A.EM.C(22774)
        Public ReadOnly Er22795 As String = A.EM.C(22795)
        Public ReadOnly Er53346 As String = A.EM.C(53346)
        Public ReadOnly Er53802 As String = A.EM.C(53802)
        Public ReadOnly Er53807 As String = A.EM.C(53807)
        Public ReadOnly Er53812 As String = A.EM.C(53812)
        Public ReadOnly Er53817 As String = A.EM.C(53817)
        Public ReadOnly Er53822 As String = A.EM.C(53822)
        Public ReadOnly Er53827 As String = A.EM.C(53827)
        Public ReadOnly Er53832 As String = A.EM.C(53832)
        Public ReadOnly Er53837 As String = A.EM.C(53837)
        Public ReadOnly Er53842 As String = A.EM.C(53842)
        Public ReadOnly Er53847 As String = A.EM.C(53847)


        ' Menu captions of the menu bar YB. They are hidden strings whose table offsets the tree does
        ' not give, so, like every hidden string here, they read as empty.
        Public ReadOnly StrMenuItemFile2 As String = ""
        Public ReadOnly StrMenuTextEdit As String = ""
        Public ReadOnly StrMenuItemView As String = ""
        Public ReadOnly StrMenuTextTools2 As String = ""
        Public ReadOnly StrMenuItemHelp As String = ""
        Public ReadOnly StrMenuTextChapter As String = ""
        Public ReadOnly StrMenuItemHome As String = ""
        Public ReadOnly StrMenuTextOpenChapterBook As String = ""
        Public ReadOnly StrMenuTextPrintChapter As String = ""
        Public ReadOnly StrMenuTextPrintBookmarked As String = ""
        Public ReadOnly StrMenuItemExit As String = ""
        Public ReadOnly StrMenuTextAddBookmark As String = ""
        Public ReadOnly StrMenuTextOpenFolderBookmark As String = ""
        Public ReadOnly StrMenuTextBookmark As String = ""
        Public ReadOnly StrMenuTextContributeComment As String = ""
        Public ReadOnly StrMenuTextHistory As String = ""
        Public ReadOnly StrMenuTextBookmarks As String = ""
        Public ReadOnly StrMenuTextPane As String = ""
        Public ReadOnly StrMenuTextPath As String = ""
        Public ReadOnly StrMenuTextNodeChapter As String = ""
        Public ReadOnly StrMenuTextTitle As String = ""
        Public ReadOnly StrMenuTextContent As String = ""
        Public ReadOnly StrMenuTextBookmarkTour As String = ""
        Public ReadOnly StrMenuTextFonts As String = ""
        Public ReadOnly StrMenuTextPageID As String = ""
        Public ReadOnly StrMenuTextGlossary As String = ""
        Public ReadOnly StrMenuItemHelpTopics As String = ""
        Public ReadOnly StrMenuTextSupport As String = ""
        Public ReadOnly StrMenuTextVisitWebsite As String = ""
        Public ReadOnly StrMenuTextSuggestTitles As String = ""
        Public ReadOnly StrMenuItemAcknowledgement As String = ""
        Public ReadOnly StrMenuItemAbout As String = ""
        Public ReadOnly StrMenuTextBuy As String = ""
        Public ReadOnly StrMenuTextNewLicence As String = ""
        Public ReadOnly StrMenuItemLicence As String = ""

        ' Labels, formats and the navigation id prefix of the info texts (PF, QF) and the article
        ' pane (ME). They are hidden strings too and read as empty.
        Public ReadOnly CONST_ERROR_SUFFIX As String = ""
        Public ReadOnly CONST_INFO_PROJECT As String = ""
        Public ReadOnly CONST_C_HERM_NB As String = ""
        Public ReadOnly CONST_INFILEGEN_INFO_BUNDLENAME As String = ""
        Public ReadOnly CONST_INFILEGEN_INFO_PAGEBUFTITLE As String = ""
        Public ReadOnly CONST_INFO_ABOUTFILE_INFO_FULLNAME As String = ""
        Public ReadOnly CONST_INFO_ABOUTFILE_INFO_CREATION As String = ""
        Public ReadOnly CONST_INFO_ABOUTFILE_INFO_LASTMODIF As String = ""
        Public ReadOnly CONST_INFO_ABOUTFILE_INFO_SIZE As String = ""
        Public ReadOnly CONST_C_CHAR_FILE As String = ""
        Public ReadOnly CONST_NETFMT_DATETIME As String = ""
        Public ReadOnly CONST_CUSTOM_ACTION_NAVIGATION As String = ""
        Public ReadOnly cHTML_NAV_BACK As String = ""
        Public ReadOnly cHTML_NAV_FWD As String = ""

        ''' <summary>
        ''' Line breaks of the info texts that PF and QF build.
        ''' </summary>
        Public ReadOnly CONST_C_LINE_BREAK As String = vbCrLf
        Public ReadOnly CONST_CRLF As String = vbCrLf
        ''' <summary>
        ''' An ampersand in URL-encoded form; ME looks for it in an encoded image name.
        ''' </summary>
        Public ReadOnly CONST_STRING_ENCODED_AMPERSAND As String = "%26"

        ''' <summary>
        ''' Help topics of the history dialog SF (hidden strings: they read as empty).
        ''' </summary>
        Public NotInheritable Class CRInfina
            Public Shared ReadOnly LBPageSelectionHelp As String = ""
        End Class

        ''' <summary>
        ''' Help topics of the page writer PF and the page info dialog QF (hidden strings: they
        ''' read as empty).
        ''' </summary>
        Public NotInheritable Class CRFileDirNew
            Public Shared ReadOnly LBTextWriterHelp As String = ""
            Public Shared ReadOnly LBPageInfoHelp As String = ""
        End Class

    End Module

End Namespace
