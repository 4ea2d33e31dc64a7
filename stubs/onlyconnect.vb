' Stand-in for the onlyconnect HtmlEditor control (a Windows Forms host of the IE renderer). No IE
' exists here: LoadDocument parses the page into the mshtml stand-in tree (stubs/mshtml.vb) and
' keeps it as Document; the control paints the page's text plainly (body colour, text runs laid out
' top to bottom) and reports mouse events on the element under the pointer through HtmlEvent, and
' Ctrl key combinations through BeforeShortcut.
Option Strict On

Namespace Global.onlyconnect

    Public Enum EncodingType
        UTF8
        Unicode
    End Enum

    ''' <summary>Raised by the editor for errors in its own use (a page given as Nothing).</summary>
    Public Class HtmlEditorException
        Inherits System.ApplicationException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class HtmlEventArgs
        Inherits System.EventArgs
        Private ReadOnly myEvent As mshtml.IHTMLEventObj
        Public Sub New(ByVal ev As mshtml.IHTMLEventObj)
            myEvent = ev
        End Sub
        Public ReadOnly Property [Event] As mshtml.IHTMLEventObj
            Get
                Return myEvent
            End Get
        End Property
    End Class

    Public Class BeforeShortcutEventArgs
        Inherits System.EventArgs
        Private ReadOnly myKey As System.Windows.Forms.Keys
        Public Cancel As Boolean
        Public Sub New(ByVal key As System.Windows.Forms.Keys)
            myKey = key
        End Sub
        Public ReadOnly Property Key As System.Windows.Forms.Keys
            Get
                Return myKey
            End Get
        End Property
    End Class

    Public Delegate Sub HtmlEventHandler(ByVal sender As Object, ByVal e As HtmlEventArgs)
    Public Delegate Sub BeforeShortcutEventHandler(ByVal sender As HtmlEditor, ByVal e As BeforeShortcutEventArgs)

    ''' <summary>Colours, font and enabled state the editor starts a page with.</summary>
    Public Class ComposeSettings
        Public BackColor As System.Drawing.Color = System.Drawing.Color.White
        Public ForeColor As System.Drawing.Color = System.Drawing.Color.Black
        Public DefaultFont As System.Drawing.Font = System.Drawing.SystemFonts.DefaultFont
        Public Enabled As Boolean = True
    End Class

    Public Class HtmlEditor
        Inherits System.Windows.Forms.UserControl

        Public Event HtmlEvent As HtmlEventHandler
        Public Event BeforeShortcut As BeforeShortcutEventHandler

        Private ReadOnly myCompose As New ComposeSettings
        Private WithEvents myDocument As mshtml.HTMLDocumentClass
        ''' <summary>Rectangles of the text runs painted last, with the element holding each.</summary>
        Private ReadOnly myRuns As New List(Of KeyValuePair(Of System.Drawing.Rectangle, mshtml.HTMLElementClass))

        Public DocumentEncoding As EncodingType = EncodingType.UTF8
        Public OpenLinksInNewWindow As Boolean
        Public OptionKeyPath As String = ""
        Public IsContextMenuEnabled As Boolean = True

        Public Sub New()
            MyBase.New()
            Me.DoubleBuffered = True
            LoadDocument("<html><head></head><body></body></html>")
        End Sub

        Public ReadOnly Property DefaultComposeSettings As ComposeSettings
            Get
                Return myCompose
            End Get
        End Property

        Public ReadOnly Property Document As mshtml.HTMLDocument
            Get
                Return myDocument
            End Get
        End Property

        ''' <summary>
        ''' The load stage still pending: "loading" while LoadDocument parses, and empty once the
        ''' page is complete (loading is synchronous, so callers always see it complete).
        ''' </summary>
        Public ReadOnly Property ReadyState As String
            Get
                If myDocument Is Nothing Then Return "uninitialized"
                Return myDocument.readyState
            End Get
        End Property

        ''' <summary>Replaces the page with the given HTML.</summary>
        Public Sub LoadDocument(ByVal html As String)
            If html Is Nothing Then
                Throw New HtmlEditorException("LoadDocument: no HTML given")
            End If
            Dim doc As New mshtml.HTMLDocumentClass(html)
            doc.Measurer = AddressOf MeasureText
            doc.myReadyState = ""
            myDocument = doc
            Invalidate()
        End Sub

        Private Sub OnContentChanged() Handles myDocument.ContentChanged
            Invalidate()
        End Sub

        Private Function PageFont() As System.Drawing.Font
            Return If(myCompose.DefaultFont, Me.Font)
        End Function

        Private Function MeasureText(ByVal text As String) As Integer
            Dim w As Integer = Math.Max(1, Me.ClientSize.Width)
            Return System.Windows.Forms.TextRenderer.MeasureText(text, PageFont(), New System.Drawing.Size(w, Integer.MaxValue), System.Windows.Forms.TextFormatFlags.WordBreak).Height
        End Function

        Private Shared Function ParseColor(ByVal css As String, ByVal fallback As System.Drawing.Color) As System.Drawing.Color
            If String.IsNullOrEmpty(css) Then Return fallback
            css = css.Trim
            ' Like IE, six hex digits without the leading # are read as a colour.
            If System.Text.RegularExpressions.Regex.IsMatch(css, "^[0-9A-Fa-f]{6}$") Then css = "#" & css
            Try
                Return System.Drawing.ColorTranslator.FromHtml(css)
            Catch ex As Exception
                Return fallback
            End Try
        End Function

        Private Shared Function Hidden(ByVal e As mshtml.HTMLElementClass) As Boolean
            While e IsNot Nothing
                If String.Equals(e.InlineStyle.display, "none", StringComparison.OrdinalIgnoreCase) Then Return True
                If String.Equals(e.InlineStyle.visibility, "hidden", StringComparison.OrdinalIgnoreCase) Then Return True
                e = e.ParentNode
            End While
            Return False
        End Function

        ''' <summary>Paints the body colour and each visible text run in order, wrapped to the width.</summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            myRuns.Clear()
            Dim body As mshtml.HTMLElementClass = Nothing
            If myDocument IsNot Nothing Then body = DirectCast(myDocument.body, mshtml.HTMLElementClass)
            Dim back As System.Drawing.Color = Me.BackColor
            Dim fore As System.Drawing.Color = Me.ForeColor
            If body IsNot Nothing Then
                Dim rule As mshtml.HTMLStyleClass = myDocument.RuleStyle("body")
                If rule IsNot Nothing Then
                    back = ParseColor(rule.backgroundColor, back)
                    fore = ParseColor(rule.color, fore)
                End If
                back = ParseColor(body.InlineStyle.backgroundColor, back)
            End If
            e.Graphics.Clear(back)
            If body Is Nothing Then Return
            Dim y As Integer = 0
            Dim w As Integer = Math.Max(1, Me.ClientSize.Width)
            For Each t As mshtml.HTMLDOMTextNode In body.TextNodes()
                If t.Data.Trim.Length = 0 OrElse Hidden(t.ParentNode) Then Continue For
                Dim color As System.Drawing.Color = ParseColor(t.ParentNode.InlineStyle.color, fore)
                Dim h As Integer = System.Windows.Forms.TextRenderer.MeasureText(t.Data.Trim, PageFont(), New System.Drawing.Size(w, Integer.MaxValue), System.Windows.Forms.TextFormatFlags.WordBreak).Height
                Dim r As New System.Drawing.Rectangle(0, y, w, h)
                Dim runBack As String = t.ParentNode.InlineStyle.backgroundColor
                If runBack.Length > 0 Then
                    Using br As New System.Drawing.SolidBrush(ParseColor(runBack, back))
                        e.Graphics.FillRectangle(br, r)
                    End Using
                End If
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, t.Data.Trim, PageFont(), r, color, System.Windows.Forms.TextFormatFlags.WordBreak)
                myRuns.Add(New KeyValuePair(Of System.Drawing.Rectangle, mshtml.HTMLElementClass)(r, t.ParentNode))
                y += h
            Next
        End Sub

        ''' <summary>The element whose text run is under the point; the body elsewhere.</summary>
        Private Function ElementFromPoint(ByVal x As Integer, ByVal y As Integer) As mshtml.IHTMLElement
            For Each run As KeyValuePair(Of System.Drawing.Rectangle, mshtml.HTMLElementClass) In myRuns
                If run.Key.Contains(x, y) Then Return run.Value
            Next
            If myDocument Is Nothing Then Return Nothing
            Return myDocument.body
        End Function

        Private Sub RaiseHtml(ByVal type As String, ByVal x As Integer, ByVal y As Integer)
            Dim source As mshtml.IHTMLElement = ElementFromPoint(x, y)
            If source Is Nothing Then Return
            RaiseEvent HtmlEvent(Me, New HtmlEventArgs(New mshtml.HTMLEventObjClass(type, source)))
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            RaiseHtml("mousedown", e.X, e.Y)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            RaiseHtml("mouseup", e.X, e.Y)
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
            RaiseHtml("click", e.X, e.Y)
            MyBase.OnMouseClick(e)
        End Sub

        ''' <summary>Ctrl combinations go to BeforeShortcut first; a cancelled one goes no further.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
            If (keyData And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control Then
                Dim args As New BeforeShortcutEventArgs(keyData And System.Windows.Forms.Keys.KeyCode)
                RaiseEvent BeforeShortcut(Me, args)
                If args.Cancel Then Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub
    End Class

End Namespace
