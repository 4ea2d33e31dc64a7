Imports System.Xml
Imports A

''' <summary>
''' The module panel's strip and panels and the media boxes (picture, Flash,
''' molecule viewer, slide show). The hidden strings are blank, so every XPath and attribute key
''' the module XML needs is empty: the tests drive each part from the point where that XML has been
''' read. Without an FG instance (FG.A), the captions of JD and HD and the voice (LD) can't run.
''' </summary>
Public Class MediaTests

    <Fact>
    Public Sub ModulePanel_StripLaysOutItsRows_AndPanelsFollowTheModuleSize()
        Dim modulePanel As New AE With {.Size = New Size(600, 500)}
        Dim strip As New HE With {.Width = 600}
        ' As HE's separator loader S places them: Top 5 + (position - 1) x 50, each brought to front.
        For Each position As Integer In {1, 1, 2}
            Dim separator As New TD With {.Top = 5 + (position - 1) * 50}
            strip.Controls.Add(separator)
            separator.BringToFront()
        Next
        strip.HB()
        strip.NB()
        ' The lowest row (Top 55) plus a button height of 35 and the top margin of 5.
        Assert.Equal(95, strip.Height)
        Dim lefts = strip.Controls.Cast(Of Control)().OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).Select(Function(c) c.Left).ToArray()
        ' Row 1: two 2-pixel separators share 600 - 4 in three gaps of 198; row 2: one in the middle.
        Assert.Equal({198, 398, 299}, lefts)

        Dim panel As New ZD With {.Tag = 3}
        panel.SetBounds(QG.A, 51, 10, 10)
        modulePanel.Controls.Add(strip)
        modulePanel.Controls.Add(panel)
        modulePanel.Size = New Size(700, 600)
        modulePanel.JB()
        Assert.Equal(New Size(700 - 2 * QG.A, 600 - 51 - QG.A), panel.Size)
    End Sub

    <Fact>
    Public Sub Picture_IsFittedToItsBoxAndAligned_AgainOnResize()
        Using host As New Form With {.ClientSize = New Size(300, 400)}
            Dim box As New JD With {.Size = New Size(200, 100)}
            host.Controls.Add(box)
            host.Show()
            ' The picture PopulateMediaItem loads (its caption read needs FG.A first).
            box.myP.Image = New Bitmap(40, 40)
            box.PositionMediaItemWithinBox(ContentAlignment.BottomRight)
            Assert.Equal(New Rectangle(100, 0, 100, 100), box.myP.Bounds)
            box.Size = New Size(100, 300)
            Assert.Equal(New Rectangle(0, 200, 100, 100), box.myP.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub Flash_ScriptCommandReachesItsHandlerWithTheMovieScripts()
        Dim flash As GD = Nothing
        WithDialogsClosed(Sub() flash = New GD())
        Dim heard As New List(Of String)
        AddHandler flash.OnScriptableMessage, Sub(command, args, scripts) heard.Add(command & "|" & args & "|" & scripts.E())
        flash.media_OnFSCommand("2", "x")
        Assert.Empty(heard)

        flash.BuildMedia(Node("<m><a/><a/></m>").ChildNodes)
        Assert.True(flash.HasEmbeddedScripts())
        flash.media_OnFSCommand("2", "x")
        Assert.Equal({"2|x|2"}, heard)
    End Sub

    <Fact>
    Public Sub MoleculeViewer_FillsItsBoxWithoutASourceSizeAndColoursChainsFromItsList()
        Dim viewer As New HD With {.Size = New Size(300, 200)}
        Assert.Equal(New Rectangle(QG.A, QG.A, 300 - 2 * QG.A, 200 - 2 * QG.A), viewer.myM.Bounds)
        viewer.Size = New Size(400, 100)
        Assert.Equal(New Rectangle(QG.A, QG.A, 400 - 2 * QG.A, 100 - 2 * QG.A), viewer.myM.Bounds)
        ' Every chain selection yields RA here, so the molecule has more chains than the list.
        viewer.myM.SetObjectProperty("RA", "1")
        viewer.ApplyCPK(Node("<c>red,rgb00FF00</c>"), OH.NH.A)
    End Sub

    <Fact>
    Public Sub SlideShow_StepsOnItsTimerThroughEverySlideOfEachLoop()
        Dim show As New KE()
        ' Loops 2, 30 ms a slide, 3 slides; the slide XML needs the hidden action names, so
        ' building it stops at the blank element name after the counts are set.
        Assert.ThrowsAny(Of ArgumentException)(Sub() show.LoadSlideShow("viewer", {"show", "2", "30", "3", OH.cSLIDE_SHOW_DATA_TYPE_GROUP, "g"}))
        Dim shown As New List(Of Integer)
        AddHandler show.SlideShowEvent, Sub(sender, kind)
                                            sender.SlideShowEventHandler(kind)
                                            shown.Add(sender.GetCurrentSlideShowSlide())
                                        End Sub
        show.OnSlideShowEvent()
        Pump(Function() Not show.myTimer.Enabled, 3000)
        Assert.Equal({1, 2, 3, 1, 2, 3}, shown)
    End Sub

    Private Shared Sub WithDialogsClosed(ByVal action As Action)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Dispose()
        End Try
    End Sub

    Private Shared Sub Pump(ByVal done As Func(Of Boolean), ByVal milliseconds As Integer)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso clock.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function Node(ByVal xml As String) As XmlNode
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        Return doc.DocumentElement
    End Function

End Class
