Imports A

''' <summary>
''' The menu bar YB: its Windows Forms items raise YB's commands. Inside the main window FG each
''' command runs FG's Menu_Command, but FG can't be built while the hidden string table is blank
''' (the first one stops in OH.OI through KG's colours, later ones on UB's blank image names), and
''' AddChapterMenu stops at its blank table-of-contents XPath, so no chapter entry is ever added.
''' </summary>
Public Class MenuTests

    Private Shared Iterator Function MenuItems(ByVal list As ToolStripItemCollection) As IEnumerable(Of ToolStripMenuItem)
        For Each item As ToolStripMenuItem In list.OfType(Of ToolStripMenuItem)()
            Yield item
            For Each child As ToolStripMenuItem In MenuItems(item.DropDownItems)
                Yield child
            Next
        Next
    End Function

    Private Shared Function Strip(ByVal bar As YB) As MenuStrip
        Return bar.Controls.OfType(Of MenuStrip)().First()
    End Function

    Private Shared Function Item(ByVal bar As YB, ByVal cmd As YB.mceCommands) As ToolStripMenuItem
        Return MenuItems(Strip(bar).Items).First(Function(i) cmd.Equals(i.Tag))
    End Function

    <Fact>
    Public Sub Items_RaiseTheirCommands_CheckItemsToggleBeforeTheClick()
        Dim form As New Form
        Dim bar As New YB
        form.Controls.Add(bar)
        form.Show()
        Application.DoEvents()
        Dim raised As New List(Of String)
        AddHandler bar.mnuCommand, Sub(cmd, arg) raised.Add(cmd.ToString() & "=" & arg)
        For Each target As ToolStripMenuItem In MenuItems(Strip(bar).Items).Where(Function(i) i.Tag IsNot Nothing).ToList()
            target.PerformClick()
        Next
        Item(bar, YB.mceCommands.cmdViewPageTitleChk).PerformClick()
        ' Add bookmark and Open bookmark folder are built disabled, so their clicks raise nothing.
        Assert.Equal({"cmdFileToc=", "cmdFilePrintChapter=", "cmdFilePrintBm=", "cmdFileUpdate=", "cmdFileExit=",
                      "cmdToolsContributePageComments=", "cmdViewWinHistory=", "cmdViewWinBookmarks=",
                      "cmdViewBookmarkTourChk=True", "cmdViewPaneNavigationChk=True", "cmdViewNodeChapterChk=True",
                      "cmdViewPagePathChk=True", "cmdViewPageTitleChk=True", "cmdViewPageTextChk=True",
                      "cmdOptPageIdChk=True", "cmdOptPageGlossaryChk=True", "cmdOptFonts=", "cmdHelpTopics=",
                      "cmdHelpGlossary=", "cmdHelpWeb=", "cmdHelpSupport=", "cmdHelpSuggest=", "cmdHelpAckSeltezo=",
                      "cmdHelpPurchase=", "cmdHelpEnterLicense=", "cmdHelpAbout=", "cmdViewPageTitleChk=False"},
                     raised.ToArray())
        ' Disposing the bar walks its chapter entries from the first one, which the blank table
        ' never lets AddChapterMenu add: YB.Detach_Handle_MenuItem finds none and the disposal ends.
        form.Dispose()
    End Sub

    <Fact>
    Public Sub PrintJob_WritesThePrintPageThroughGHOnlyWhenTheDialogIsConfirmed()
        Dim page As String = IO.Path.Combine(IO.Path.GetTempPath(), "print.htm")
        If IO.File.Exists(page) Then IO.File.Delete(page)
        If YF.D Is Nothing Then YF.D = New DatasetItemCollection()
        Dim dialog As New HF
        dialog.U(False)
        Assert.False(New [IF](dialog.O).S)
        Assert.False(IO.File.Exists(page))
        dialog.DialogResult = DialogResult.OK
        Dim job As New [IF](dialog.O)
        Assert.True(job.S)
        Assert.True(IO.File.Exists(page))
        dialog.Dispose()
    End Sub

End Class
