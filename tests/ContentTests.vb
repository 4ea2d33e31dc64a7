Imports A

''' <summary>
''' Content model: encrypted content files (GG), the start-up load (WF.J through ZB) and the
''' bookmark list. The hidden strings are blank here, so no content item (DC) can be built: DC reads
''' its title through OH.ZH with a blank XPath, which XPath refuses. The tests go as far as the
''' program's code goes.
''' </summary>
Public Class ContentTests

    Private Shared Function TempFile(ByVal name As String, ByVal text As String) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ct-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        IO.File.WriteAllText(path, text)
        Return path
    End Function

    ''' <summary>
    ''' An encrypted content file as GG.U leaves it: a zip whose one entry carries the file's name,
    ''' encrypted with the key followed by its upper-cased copy, its first two bytes overwritten
    ''' with "mc". GG.U itself cannot finish here: with the blank extension strings its temporary
    ''' archive and its final copy have the same name, and the copy truncates the archive.
    ''' </summary>
    Private Shared Sub WriteLikeGGU(ByVal path As String, ByVal key As String)
        Dim archivePath As String = IO.Path.ChangeExtension(path, "")
        Dim archive As New Xceed.Zip.ZipArchive(New Xceed.FileSystem.DiskFile(archivePath))
        archive.DefaultEncryptionPassword = key & key.ToUpper()
        Call New Xceed.FileSystem.DiskFile(path).CopyTo(Nothing, Nothing, archive, False)
        Dim bytes() As Byte = IO.File.ReadAllBytes(archivePath)
        bytes(0) = AscW("m"c) : bytes(1) = AscW("c"c)
        IO.File.WriteAllBytes(archivePath, bytes)
    End Sub

    <Fact>
    Public Sub EncryptedFile_ReadsBackWithItsKey_AndIsRefusedWithAnother()
        Dim text As String = "<doc><page n=""1"">text</page></doc>"
        Dim path As String = TempFile("doc.xml", text)
        WriteLikeGGU(path, "secret")

        Dim doc As Xml.XmlDocument = GG.W(path, "secret")
        Assert.True(doc IsNot Nothing, GG.J())
        Assert.Equal("text", doc.DocumentElement.InnerText)
        Dim name As String = "x"
        Using stream As IO.Stream = GG.Y(path, name, "secret")
            Assert.Equal(text, New IO.StreamReader(stream).ReadToEnd())
        End Using
        Assert.Equal("", name)

        Assert.Null(GG.W(path, "other"))
        Assert.Null(GG.Y(path, name, "Secret"))
    End Sub

    ''' <summary>
    ''' Runs action on a thread of its own while a timer there closes every modal dialog it opens;
    ''' returns the dialogs' types. Its own thread keeps a quit message left by Application.Exit
    ''' (here or in another test) from ending the modal loops early.
    ''' </summary>
    Private Shared Function ClosingDialogs(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(
            Sub()
                Dim timer As New Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If form.Modal Then
                                seen.Add(form.GetType().Name)
                                form.Close()
                            End If
                        Next
                    End Sub
                timer.Start()
                Try
                    action()
                Catch ex As Exception
                    failure = ex
                Finally
                    timer.Dispose()
                End Try
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return seen
    End Function

    ''' <summary>
    ''' Start-up load (FH -> FG.GF -> WF.J) on a content folder that holds no project: ZB finds no
    ''' file and leaves the table empty, so WF shows the folder in a message and asks the program to
    ''' close.
    ''' </summary>
    <Fact>
    Public Sub StartUpLoad_WithNoProjectInTheFolder_OpensEmpty()
        ' The first path getter stops in cmcFiles.mcInitPaths, where Directory.GetFiles refuses the
        ' blank file pattern; the folders it had set by then stay in place.
        Try
            Telsavex.mc.mcGlobals.cmcFiles.ED()
        Catch ex As ArgumentException
        End Try
        Dim content As New WF

        Dim dialogs As List(Of String) = ClosingDialogs(AddressOf content.J)

        Assert.Contains(dialogs, Function(name) name.Contains("MessageBox"))
    End Sub

    Private Shared Function Entry(ByVal name As String, Optional ByVal page As Integer = 1) As DatasetItem
        Return New DatasetItem(DatasetItem.ParentKind.Results, name, page, 0, "")
    End Function

    Private Shared Function Names(ByVal list As DatasetItemCollection) As String
        Return String.Join(",", list.Cast(Of DatasetItem)().Select(Function(item) item.Name()))
    End Function

    ''' <summary>
    ''' The bookmark list (YF.D) as the bookmark dialog drives it: Add keeps one of two identical
    ''' entries in a row, Insert places an entry after the current one, Move Up / Move Down swap the
    ''' current entry with its neighbour and keep it current (with none current they do nothing),
    ''' Delete removes the current entry and Delete All empties the list. Saving and reloading stop
    ''' here: the list's file is read and written through its root element OH.LB, a blank XPath that
    ''' the loader refuses (it reports the file in a message box and leaves the list empty).
    ''' </summary>
    <Fact>
    Public Sub BookmarkList_AddsReordersAndDeletes()
        Dim list As New DatasetItemCollection
        list.Add(Entry("a"))
        list.Add(Entry("a"))
        list.Add(Entry("b"))
        Assert.Equal("a,b", Names(list))
        list.Index = 0
        list.Insert(Entry("c"))
        Assert.Equal("a,c,b", Names(list))
        Assert.Equal(1, list.Index)

        list.MoveNext()
        Assert.Equal("c,a,b", Names(list))
        Assert.Equal(0, list.Index)
        list.MoveNext()
        Assert.Equal("c,a,b", Names(list))
        list.MovePrevious()
        list.MovePrevious()
        Assert.Equal("a,b,c", Names(list))
        Assert.Equal(2, list.Index)
        list.MovePrevious()
        Assert.Equal(2, list.Index)

        Assert.True(list.Contains("b"))
        Assert.Same(list.ItemT(1), list.ItemT("b", 1, 0))
        list.RemoveCurrentItem()
        Assert.Equal("a,b", Names(list))
        Assert.Equal(-1, list.Index)
        list.MovePrevious()
        Assert.Equal("a,b", Names(list))
        Assert.Throws(Of IndexOutOfRangeException)(Sub() list.RemoveCurrentItem())
        list.Clear()
        Assert.Empty(list)

        ' A list that holds an entry loses it to a load that fails.
        list.Add(Entry("d"))
        Dim path As String = TempFile("bookmarks", DatasetItemCollection.NewDataset("a", "b", False))
        Dim dialogs As List(Of String) = ClosingDialogs(Sub() list.LoadXMLFile(path, DatasetItem.ParentKind.Results))
        Assert.Contains(dialogs, Function(name) name.Contains("MessageBox"))
        Assert.Empty(list)
    End Sub

End Class
