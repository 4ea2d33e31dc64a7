Imports A

''' <summary>
''' The article viewer (SD with ND), the text pane (QB with [ME]), the web page (KD) and the
''' page screenshot (IH).
''' </summary>
Public Class ViewerTests

    ''' <summary>
    ''' Job 1, first step, and the text pane's: S and QB.M hand their stylesheets to ND and [ME],
    ''' which load them; a folder that holds no stylesheet gets each control's own error box.
    ''' </summary>
    <Fact>
    Public Sub ViewerAndTextPane_LoadTheirStylesheetsOrShowTheCodesError()
        Dim xsl As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewer-page.xsl")
        IO.File.WriteAllText(xsl, "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"">" &
                             "<xsl:template match=""/""><html><body><xsl:value-of select=""."" /></body></html></xsl:template></xsl:stylesheet>")
        Using closer As New DialogCloser, viewer As New SD, pane As New QB
            viewer.S(xsl)
            pane.M(xsl)
            Assert.Empty(closer.Seen)
            viewer.S(IO.Path.GetTempPath())
            pane.M(IO.Path.GetTempPath())
            Assert.Equal(2, closer.Seen.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Text pane: a mousedown on a navigation element of the rendered index reads the page index
    ''' back from the page and raises TextEdited, which QB follows. An id whose text after its
    ''' first two characters is no number raises nothing.
    ''' </summary>
    <Fact>
    Public Sub TextPane_NavigationClickRaisesTextEditedWithThePageIndex()
        Using f As New Form With {.Size = New Size(300, 120)}, pane As New ClickablePane
            pane.Dock = DockStyle.Top
            f.Controls.Add(pane)
            f.Show()
            Dim raised As New List(Of Integer)
            AddHandler pane.TextEdited, Sub(index As Integer, id As String) raised.Add(index)
            pane.ClickFirst("<span id=""nvx"">Back</span> <span id=""txiActualIndex"">2</span>")
            Assert.Empty(raised)
            pane.ClickFirst("<span id=""nv7"">Next</span> <span id=""txiActualIndex"">4</span>")
            Assert.Equal(New Integer() {4}, raised.ToArray())
            Assert.Equal(4, pane.GetTxiActualIndex())
        End Using
    End Sub

    ''' <summary>Job 5: KD navigates its browser to the file and shows that page.</summary>
    <Fact>
    Public Sub WebPage_ShowsTheFilePassedToPopulateFlash()
        Dim page As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewer-kd.htm")
        IO.File.WriteAllText(page, "<html><body><p>Bonding &amp; orbitals</p></body></html>")
        Using kd As New KD
            kd.PopulateFlash(page)
            Assert.Equal(page, kd.myW.LocationURL)
        End Using
    End Sub

    ''' <summary>Job 6: IH.O copies a screen region into an image file of that size.</summary>
    <Fact>
    Public Sub Screenshot_SavesTheScreenRegionToAnImageFile()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewer-shot.png")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Using f As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                  .Bounds = New Rectangle(40, 40, 160, 120), .BackColor = Color.FromArgb(20, 180, 60), .TopMost = True}
            f.Show()
            For i As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Next
            IH.O(60, 60, 50, 40, file)
        End Using
        Using shot As New Bitmap(file)
            Assert.Equal(New Size(50, 40), shot.Size)
            Assert.Equal(Color.FromArgb(20, 180, 60).ToArgb(), shot.GetPixel(25, 20).ToArgb())
        End Using
    End Sub

    ''' <summary>Closes every modal window the code opens and records its type name.</summary>
    Private Class DialogCloser
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Private ReadOnly myTimer As New Timer With {.Interval = 100}
        Public Sub New()
            AddHandler myTimer.Tick, AddressOf CloseModals
            myTimer.Start()
        End Sub
        Private Sub CloseModals(ByVal sender As Object, ByVal e As EventArgs)
            For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If form.Visible AndAlso form.Modal Then
                    Seen.Add(form.GetType().Name)
                    form.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            myTimer.Dispose()
        End Sub
    End Class

    ''' <summary>The text pane's control, with a mouse press on the page's first text.</summary>
    Private Class ClickablePane
        Inherits [ME]
        Public Sub ClickFirst(ByVal bodyHtml As String)
            LoadDocument("<html><body>" & bodyHtml & "</body></html>")
            Refresh()
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        End Sub
    End Class

End Class
