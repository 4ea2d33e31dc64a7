' Stand-in for the mshtml interop assembly (the IE document object model). No IE exists here, so
' this is a small own tree: HTML text is parsed into elements and text nodes, and the members the
' program calls (all/item, body, innerHTML/innerText, style, styleSheets/rules, text ranges,
' selection, event objects, scrollHeight) read and change that tree. onlyconnect.HtmlEditor holds
' one HTMLDocumentClass per loaded page.
Option Strict On

Namespace Global.mshtml

    Public Interface IHTMLStyle
        Property backgroundColor As String
        Property color As String
        Property fontSize As String
        Property fontFamily As String
        Property display As String
        Property visibility As String
        Property left As String
        Property top As String
        Property width As String
        Property height As String
        Property cssText As String
    End Interface

    Public Interface IHTMLElement
        ReadOnly Property id As String
        ReadOnly Property className As String
        ReadOnly Property tagName As String
        ReadOnly Property outerHTML As String
        Property innerHTML As String
        ReadOnly Property innerText As String
        ReadOnly Property style As IHTMLStyle
    End Interface

    Public Interface IHTMLElement2
        ReadOnly Property scrollHeight As Integer
    End Interface

    Public Interface IHTMLBodyElement
        Function createTextRange() As IHTMLTxtRange
    End Interface

    Public Interface IHTMLElementCollection
        ReadOnly Property length As Integer
        Function item(Optional ByVal name As Object = Nothing, Optional ByVal index As Object = Nothing) As Object
    End Interface

    Public Interface IHTMLTxtRange
        ReadOnly Property htmlText As String
        ReadOnly Property text As String
        Sub moveToElementText(ByVal element As IHTMLElement)
        Function findText(ByVal [String] As String, Optional ByVal count As Integer = 0, Optional ByVal Flags As Integer = 0) As Boolean
        Function execCommand(ByVal cmdID As String, Optional ByVal showUI As Boolean = False, Optional ByVal value As Object = Nothing) As Boolean
        Sub collapse(Optional ByVal Start As Boolean = True)
        Function inRange(ByVal Range As IHTMLTxtRange) As Boolean
    End Interface

    Public Interface IHTMLSelectionObject
        Function createRange() As Object
        ReadOnly Property type As String
    End Interface

    Public Interface IHTMLEventObj
        ReadOnly Property type As String
        ReadOnly Property srcElement As IHTMLElement
    End Interface

    Public Interface IHTMLStyleSheetRule
        ReadOnly Property selectorText As String
        ReadOnly Property style As IHTMLStyle
    End Interface

    Public Interface HTMLStyleSheetRulesCollection
        ReadOnly Property length As Integer
        Function item(ByVal index As Integer) As IHTMLStyleSheetRule
    End Interface

    Public Interface IHTMLStyleSheet
        ReadOnly Property rules As HTMLStyleSheetRulesCollection
    End Interface

    Public Interface IHTMLStyleSheetsCollection
        ReadOnly Property length As Integer
        Function item(ByRef pvarIndex As Object) As Object
    End Interface

    Public Interface HTMLStyleSheetsCollection
        Inherits IHTMLStyleSheetsCollection
    End Interface

    Public Interface DispHTMLDocument
        ReadOnly Property all As IHTMLElementCollection
        ReadOnly Property body As IHTMLElement
        ReadOnly Property styleSheets As HTMLStyleSheetsCollection
        ReadOnly Property selection As IHTMLSelectionObject
        ReadOnly Property readyState As String
        Function execCommand(ByVal cmdID As String, Optional ByVal showUI As Boolean = False, Optional ByVal value As Object = Nothing) As Boolean
    End Interface

    Public Interface HTMLDocument
        Inherits DispHTMLDocument
    End Interface

    ''' <summary>A node of the tree: an element, a text run or a comment kept as written.</summary>
    Public MustInherit Class HTMLDOMNode
        Friend ParentNode As HTMLElementClass
        Friend MustOverride Sub WriteHtml(ByVal sb As System.Text.StringBuilder)
        Friend MustOverride Sub WriteText(ByVal sb As System.Text.StringBuilder)
    End Class

    Public Class HTMLDOMTextNode
        Inherits HTMLDOMNode
        Friend Data As String
        Friend IsRaw As Boolean
        Friend Sub New(ByVal data As String, ByVal raw As Boolean)
            Me.Data = data
            Me.IsRaw = raw
        End Sub
        Friend Overrides Sub WriteHtml(ByVal sb As System.Text.StringBuilder)
            If IsRaw Then
                sb.Append(Data)
            Else
                sb.Append(System.Net.WebUtility.HtmlEncode(Data))
            End If
        End Sub
        Friend Overrides Sub WriteText(ByVal sb As System.Text.StringBuilder)
            If Not IsRaw Then sb.Append(Data)
        End Sub
    End Class

    ''' <summary>Inline style or rule style: CSS properties in the order they were set.</summary>
    Public Class HTMLStyleClass
        Implements IHTMLStyle
        Private ReadOnly myProps As New List(Of KeyValuePair(Of String, String))

        Friend Function GetProp(ByVal name As String) As String
            For Each p As KeyValuePair(Of String, String) In myProps
                If String.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase) Then Return p.Value
            Next
            Return ""
        End Function

        Friend Sub SetProp(ByVal name As String, ByVal value As String)
            Dim i As Integer = myProps.FindIndex(Function(p) String.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase))
            If value Is Nothing OrElse value.Length = 0 Then
                If i >= 0 Then myProps.RemoveAt(i)
            ElseIf i >= 0 Then
                myProps(i) = New KeyValuePair(Of String, String)(myProps(i).Key, value)
            Else
                myProps.Add(New KeyValuePair(Of String, String)(name.ToLowerInvariant, value))
            End If
        End Sub

        Public Property cssText As String Implements IHTMLStyle.cssText
            Get
                Return String.Join("; ", myProps.Select(Function(p) p.Key & ": " & p.Value))
            End Get
            Set(ByVal value As String)
                myProps.Clear()
                For Each decl As String In If(value, "").Split(";"c)
                    Dim c As Integer = decl.IndexOf(":"c)
                    If c > 0 Then SetProp(decl.Substring(0, c).Trim, decl.Substring(c + 1).Trim)
                Next
            End Set
        End Property

        Public Property backgroundColor As String Implements IHTMLStyle.backgroundColor
            Get
                Return GetProp("background-color")
            End Get
            Set(ByVal value As String)
                SetProp("background-color", value)
            End Set
        End Property
        Public Property color As String Implements IHTMLStyle.color
            Get
                Return GetProp("color")
            End Get
            Set(ByVal value As String)
                SetProp("color", value)
            End Set
        End Property
        Public Property fontSize As String Implements IHTMLStyle.fontSize
            Get
                Return GetProp("font-size")
            End Get
            Set(ByVal value As String)
                SetProp("font-size", value)
            End Set
        End Property
        Public Property fontFamily As String Implements IHTMLStyle.fontFamily
            Get
                Return GetProp("font-family")
            End Get
            Set(ByVal value As String)
                SetProp("font-family", value)
            End Set
        End Property
        Public Property display As String Implements IHTMLStyle.display
            Get
                Return GetProp("display")
            End Get
            Set(ByVal value As String)
                SetProp("display", value)
            End Set
        End Property
        Public Property visibility As String Implements IHTMLStyle.visibility
            Get
                Return GetProp("visibility")
            End Get
            Set(ByVal value As String)
                SetProp("visibility", value)
            End Set
        End Property
        Public Property left As String Implements IHTMLStyle.left
            Get
                Return GetProp("left")
            End Get
            Set(ByVal value As String)
                SetProp("left", value)
            End Set
        End Property
        Public Property top As String Implements IHTMLStyle.top
            Get
                Return GetProp("top")
            End Get
            Set(ByVal value As String)
                SetProp("top", value)
            End Set
        End Property
        Public Property width As String Implements IHTMLStyle.width
            Get
                Return GetProp("width")
            End Get
            Set(ByVal value As String)
                SetProp("width", value)
            End Set
        End Property
        Public Property height As String Implements IHTMLStyle.height
            Get
                Return GetProp("height")
            End Get
            Set(ByVal value As String)
                SetProp("height", value)
            End Set
        End Property
    End Class

    Public Class HTMLElementClass
        Inherits HTMLDOMNode
        Implements IHTMLElement, IHTMLElement2, IHTMLBodyElement

        Friend ReadOnly Owner As HTMLDocumentClass
        Friend ReadOnly LocalName As String
        Friend ReadOnly Attributes As New List(Of KeyValuePair(Of String, String))
        Friend ReadOnly Children As New List(Of HTMLDOMNode)
        Friend ReadOnly InlineStyle As New HTMLStyleClass
        Friend Sheet As HTMLStyleSheetClass

        Private Shared ReadOnly VoidNames As String() = {"br", "hr", "img", "input", "meta", "link", "col", "area", "base", "param"}

        Friend Sub New(ByVal owner As HTMLDocumentClass, ByVal name As String)
            Me.Owner = owner
            Me.LocalName = name.ToLowerInvariant
        End Sub

        Friend ReadOnly Property IsVoid As Boolean
            Get
                Return Array.IndexOf(VoidNames, LocalName) >= 0
            End Get
        End Property

        Friend Function GetAttr(ByVal name As String) As String
            For Each a As KeyValuePair(Of String, String) In Attributes
                If String.Equals(a.Key, name, StringComparison.OrdinalIgnoreCase) Then Return a.Value
            Next
            Return Nothing
        End Function

        Friend Sub SetAttr(ByVal name As String, ByVal value As String)
            If String.Equals(name, "style", StringComparison.OrdinalIgnoreCase) Then
                InlineStyle.cssText = value
                Return
            End If
            Dim i As Integer = Attributes.FindIndex(Function(a) String.Equals(a.Key, name, StringComparison.OrdinalIgnoreCase))
            If i >= 0 Then Attributes.RemoveAt(i)
            Attributes.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        Friend Sub AppendChild(ByVal node As HTMLDOMNode)
            node.ParentNode = Me
            Children.Add(node)
        End Sub

        Friend Sub ReplaceChildren(ByVal nodes As IEnumerable(Of HTMLDOMNode))
            Children.Clear()
            For Each n As HTMLDOMNode In nodes
                AppendChild(n)
            Next
            Sheet = Nothing
        End Sub

        ''' <summary>Elements below this one in document order.</summary>
        Friend Iterator Function Descendants() As IEnumerable(Of HTMLElementClass)
            For Each n As HTMLDOMNode In Children
                Dim e As HTMLElementClass = TryCast(n, HTMLElementClass)
                If e IsNot Nothing Then
                    Yield e
                    For Each d As HTMLElementClass In e.Descendants()
                        Yield d
                    Next
                End If
            Next
        End Function

        ''' <summary>Text runs below this one in document order.</summary>
        Friend Iterator Function TextNodes() As IEnumerable(Of HTMLDOMTextNode)
            For Each n As HTMLDOMNode In Children
                Dim t As HTMLDOMTextNode = TryCast(n, HTMLDOMTextNode)
                If t IsNot Nothing Then
                    If Not t.IsRaw AndAlso LocalName <> "style" AndAlso LocalName <> "script" Then Yield t
                Else
                    For Each d As HTMLDOMTextNode In DirectCast(n, HTMLElementClass).TextNodes()
                        Yield d
                    Next
                End If
            Next
        End Function

        Friend Overrides Sub WriteHtml(ByVal sb As System.Text.StringBuilder)
            sb.Append("<"c).Append(LocalName)
            For Each a As KeyValuePair(Of String, String) In Attributes
                sb.Append(" "c).Append(a.Key).Append("=""").Append(System.Net.WebUtility.HtmlEncode(a.Value)).Append(""""c)
            Next
            Dim css As String = InlineStyle.cssText
            If css.Length > 0 Then sb.Append(" style=""").Append(System.Net.WebUtility.HtmlEncode(css)).Append(""""c)
            sb.Append(">"c)
            If IsVoid Then Return
            For Each n As HTMLDOMNode In Children
                n.WriteHtml(sb)
            Next
            sb.Append("</").Append(LocalName).Append(">"c)
        End Sub

        Friend Overrides Sub WriteText(ByVal sb As System.Text.StringBuilder)
            If LocalName = "style" OrElse LocalName = "script" Then Return
            If LocalName = "br" Then sb.Append(vbCrLf)
            For Each n As HTMLDOMNode In Children
                n.WriteText(sb)
            Next
        End Sub

        Public ReadOnly Property id As String Implements IHTMLElement.id
            Get
                Return If(GetAttr("id"), "")
            End Get
        End Property

        Public ReadOnly Property className As String Implements IHTMLElement.className
            Get
                Return If(GetAttr("class"), "")
            End Get
        End Property

        Public ReadOnly Property tagName As String Implements IHTMLElement.tagName
            Get
                Return LocalName.ToUpperInvariant
            End Get
        End Property

        Public ReadOnly Property outerHTML As String Implements IHTMLElement.outerHTML
            Get
                Dim sb As New System.Text.StringBuilder
                WriteHtml(sb)
                Return sb.ToString
            End Get
        End Property

        Public Property innerHTML As String Implements IHTMLElement.innerHTML
            Get
                Dim sb As New System.Text.StringBuilder
                For Each n As HTMLDOMNode In Children
                    n.WriteHtml(sb)
                Next
                Return sb.ToString
            End Get
            Set(ByVal value As String)
                ReplaceChildren(HtmlParser.ParseFragment(Owner, If(value, ""), LocalName))
            End Set
        End Property

        Public ReadOnly Property innerText As String Implements IHTMLElement.innerText
            Get
                Dim sb As New System.Text.StringBuilder
                For Each n As HTMLDOMNode In Children
                    n.WriteText(sb)
                Next
                Return sb.ToString
            End Get
        End Property

        Public ReadOnly Property style As IHTMLStyle Implements IHTMLElement.style
            Get
                Return InlineStyle
            End Get
        End Property

        ''' <summary>Height of the whole content laid out at the owner's width and font.</summary>
        Public ReadOnly Property scrollHeight As Integer Implements IHTMLElement2.scrollHeight
            Get
                Return Owner.MeasureHeight(innerText)
            End Get
        End Property

        Public Function createTextRange() As IHTMLTxtRange Implements IHTMLBodyElement.createTextRange
            Return New HTMLTxtRangeClass(Owner, Me)
        End Function
    End Class

    Public Class HTMLStyleSheetRuleClass
        Implements IHTMLStyleSheetRule
        Private ReadOnly mySelector As String
        Private ReadOnly myStyle As New HTMLStyleClass
        Friend Sub New(ByVal selector As String, ByVal declarations As String)
            mySelector = selector
            myStyle.cssText = declarations
        End Sub
        Public ReadOnly Property selectorText As String Implements IHTMLStyleSheetRule.selectorText
            Get
                Return mySelector
            End Get
        End Property
        Public ReadOnly Property style As IHTMLStyle Implements IHTMLStyleSheetRule.style
            Get
                Return myStyle
            End Get
        End Property
    End Class

    ''' <summary>The rules of one style element, parsed from its text: one rule per selector.</summary>
    Public Class HTMLStyleSheetClass
        Implements IHTMLStyleSheet, HTMLStyleSheetRulesCollection
        Private ReadOnly myRules As New List(Of HTMLStyleSheetRuleClass)

        Friend Sub New(ByVal cssText As String)
            Dim css As String = System.Text.RegularExpressions.Regex.Replace(cssText, "/\*.*?\*/", "", System.Text.RegularExpressions.RegexOptions.Singleline)
            css = css.Replace("<!--", "").Replace("-->", "")
            For Each block As String In css.Split("}"c)
                Dim b As Integer = block.IndexOf("{"c)
                If b < 0 Then Continue For
                For Each sel As String In block.Substring(0, b).Split(","c)
                    Dim s As String = System.Text.RegularExpressions.Regex.Replace(sel.Trim, "\s+", " ")
                    If s.Length > 0 Then myRules.Add(New HTMLStyleSheetRuleClass(s, block.Substring(b + 1)))
                Next
            Next
        End Sub

        Public ReadOnly Property rules As HTMLStyleSheetRulesCollection Implements IHTMLStyleSheet.rules
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property length As Integer Implements HTMLStyleSheetRulesCollection.length
            Get
                Return myRules.Count
            End Get
        End Property
        Public Function item(ByVal index As Integer) As IHTMLStyleSheetRule Implements HTMLStyleSheetRulesCollection.item
            Return myRules(index)
        End Function
        Friend Function Find(ByVal selector As String) As HTMLStyleSheetRuleClass
            Return myRules.LastOrDefault(Function(r) String.Equals(r.selectorText, selector, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class HTMLStyleSheetsCollectionClass
        Implements HTMLStyleSheetsCollection
        Private ReadOnly mySheets As List(Of HTMLStyleSheetClass)
        Friend Sub New(ByVal sheets As List(Of HTMLStyleSheetClass))
            mySheets = sheets
        End Sub
        Public ReadOnly Property length As Integer Implements IHTMLStyleSheetsCollection.length
            Get
                Return mySheets.Count
            End Get
        End Property
        Public Function item(ByRef pvarIndex As Object) As Object Implements IHTMLStyleSheetsCollection.item
            Return mySheets(Convert.ToInt32(pvarIndex))
        End Function
    End Class

    Public Class HTMLElementCollectionClass
        Implements IHTMLElementCollection
        Private ReadOnly myElements As List(Of HTMLElementClass)
        Friend Sub New(ByVal elements As List(Of HTMLElementClass))
            myElements = elements
        End Sub
        Public ReadOnly Property length As Integer Implements IHTMLElementCollection.length
            Get
                Return myElements.Count
            End Get
        End Property
        ''' <summary>
        ''' A number picks by position; a name picks the elements whose id or name attribute equals
        ''' it (case-insensitive), and index chooses among them. No match gives Nothing.
        ''' </summary>
        Public Function item(Optional ByVal name As Object = Nothing, Optional ByVal index As Object = Nothing) As Object Implements IHTMLElementCollection.item
            If TypeOf name Is Integer OrElse TypeOf name Is Short Then
                Dim i As Integer = Convert.ToInt32(name)
                If i >= 0 AndAlso i < myElements.Count Then Return myElements(i)
                Return Nothing
            End If
            Dim key As String = Convert.ToString(name)
            Dim matches As List(Of HTMLElementClass) = myElements.FindAll(Function(e) String.Equals(e.GetAttr("id"), key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(e.GetAttr("name"), key, StringComparison.OrdinalIgnoreCase))
            Dim n As Integer = If(index Is Nothing, 0, Convert.ToInt32(index))
            If n >= 0 AndAlso n < matches.Count Then Return matches(n)
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' A range over the body's text, kept as character offsets into the text runs in document
    ''' order. findText searches forward inside the range, or to the end of the body when the range
    ''' is collapsed; ForeColor and BackColor wrap the range's text in a coloured element.
    ''' </summary>
    Public Class HTMLTxtRangeClass
        Implements IHTMLTxtRange
        Private ReadOnly myDoc As HTMLDocumentClass
        Private ReadOnly myRoot As HTMLElementClass
        Private myStart As Integer
        Private myEnd As Integer

        Friend Sub New(ByVal doc As HTMLDocumentClass, ByVal root As HTMLElementClass)
            myDoc = doc
            myRoot = root
            myStart = 0
            myEnd = AllText().Length
        End Sub

        Private Function AllText() As String
            Dim sb As New System.Text.StringBuilder
            For Each t As HTMLDOMTextNode In myRoot.TextNodes()
                sb.Append(t.Data)
            Next
            Return sb.ToString
        End Function

        Private Function OffsetOf(ByVal element As HTMLElementClass, ByRef length As Integer) As Integer
            Dim pos As Integer = 0
            Dim inside As New HashSet(Of HTMLDOMTextNode)(element.TextNodes())
            Dim start As Integer = -1
            length = 0
            For Each t As HTMLDOMTextNode In myRoot.TextNodes()
                If inside.Contains(t) Then
                    If start < 0 Then start = pos
                    length += t.Data.Length
                End If
                pos += t.Data.Length
            Next
            Return If(start < 0, 0, start)
        End Function

        Public Sub moveToElementText(ByVal element As IHTMLElement) Implements IHTMLTxtRange.moveToElementText
            Dim len As Integer
            myStart = OffsetOf(DirectCast(element, HTMLElementClass), len)
            myEnd = myStart + len
        End Sub

        Public Function findText(ByVal [String] As String, Optional ByVal count As Integer = 0, Optional ByVal Flags As Integer = 0) As Boolean Implements IHTMLTxtRange.findText
            Dim text As String = AllText()
            Dim limit As Integer = If(myStart = myEnd, text.Length, myEnd)
            If String.IsNullOrEmpty([String]) OrElse myStart > text.Length Then Return False
            Dim hit As Integer = text.IndexOf([String], myStart, StringComparison.OrdinalIgnoreCase)
            If hit < 0 OrElse hit + [String].Length > limit Then Return False
            myStart = hit
            myEnd = hit + [String].Length
            Return True
        End Function

        Public Sub collapse(Optional ByVal Start As Boolean = True) Implements IHTMLTxtRange.collapse
            If Start Then myEnd = myStart Else myStart = myEnd
        End Sub

        Public Function inRange(ByVal Range As IHTMLTxtRange) As Boolean Implements IHTMLTxtRange.inRange
            Dim other As HTMLTxtRangeClass = DirectCast(Range, HTMLTxtRangeClass)
            Return other.myStart >= myStart AndAlso other.myEnd <= myEnd
        End Function

        Public ReadOnly Property text As String Implements IHTMLTxtRange.text
            Get
                Return AllText().Substring(myStart, myEnd - myStart)
            End Get
        End Property

        Public ReadOnly Property htmlText As String Implements IHTMLTxtRange.htmlText
            Get
                Return System.Net.WebUtility.HtmlEncode(text)
            End Get
        End Property

        ''' <summary>Splits the text runs at the range ends and returns the runs inside it.</summary>
        Private Function SplitToRange() As List(Of HTMLDOMTextNode)
            Dim result As New List(Of HTMLDOMTextNode)
            Dim pos As Integer = 0
            For Each t As HTMLDOMTextNode In myRoot.TextNodes().ToList()
                Dim tStart As Integer = pos
                Dim tEnd As Integer = pos + t.Data.Length
                pos = tEnd
                Dim a As Integer = Math.Max(myStart, tStart)
                Dim b As Integer = Math.Min(myEnd, tEnd)
                If a >= b Then Continue For
                Dim parent As HTMLElementClass = t.ParentNode
                Dim idx As Integer = parent.Children.IndexOf(t)
                Dim before As String = t.Data.Substring(0, a - tStart)
                Dim middle As String = t.Data.Substring(a - tStart, b - a)
                Dim after As String = t.Data.Substring(b - tStart)
                t.Data = middle
                If after.Length > 0 Then
                    Dim n As New HTMLDOMTextNode(after, False)
                    n.ParentNode = parent
                    parent.Children.Insert(idx + 1, n)
                End If
                If before.Length > 0 Then
                    Dim n As New HTMLDOMTextNode(before, False)
                    n.ParentNode = parent
                    parent.Children.Insert(idx, n)
                End If
                result.Add(t)
            Next
            Return result
        End Function

        Public Function execCommand(ByVal cmdID As String, Optional ByVal showUI As Boolean = False, Optional ByVal value As Object = Nothing) As Boolean Implements IHTMLTxtRange.execCommand
            Dim cssName As String
            Select Case If(cmdID, "").ToLowerInvariant
                Case "forecolor"
                    cssName = "color"
                Case "backcolor"
                    cssName = "background-color"
                Case "bold"
                    cssName = "font-weight"
                    value = "bold"
                Case Else
                    Return False
            End Select
            For Each t As HTMLDOMTextNode In SplitToRange()
                Dim parent As HTMLElementClass = t.ParentNode
                Dim idx As Integer = parent.Children.IndexOf(t)
                Dim span As New HTMLElementClass(myDoc, "span")
                span.InlineStyle.SetProp(cssName, Convert.ToString(value))
                parent.Children(idx) = span
                span.ParentNode = parent
                span.AppendChild(t)
            Next
            myDoc.Changed()
            Return True
        End Function
    End Class

    Public Class HTMLSelectionObjectClass
        Implements IHTMLSelectionObject
        Private ReadOnly myDoc As HTMLDocumentClass
        Friend Sub New(ByVal doc As HTMLDocumentClass)
            myDoc = doc
        End Sub
        ''' <summary>Nothing is ever selected in this stand-in: the range is collapsed at the start.</summary>
        Public Function createRange() As Object Implements IHTMLSelectionObject.createRange
            Dim r As New HTMLTxtRangeClass(myDoc, DirectCast(myDoc.body, HTMLElementClass))
            r.collapse(True)
            Return r
        End Function
        Public ReadOnly Property type As String Implements IHTMLSelectionObject.type
            Get
                Return "None"
            End Get
        End Property
    End Class

    Public Class HTMLEventObjClass
        Implements IHTMLEventObj
        Private ReadOnly myType As String
        Private ReadOnly mySource As IHTMLElement
        Public Sub New(ByVal type As String, ByVal source As IHTMLElement)
            myType = type
            mySource = source
        End Sub
        Public ReadOnly Property type As String Implements IHTMLEventObj.type
            Get
                Return myType
            End Get
        End Property
        Public ReadOnly Property srcElement As IHTMLElement Implements IHTMLEventObj.srcElement
            Get
                Return mySource
            End Get
        End Property
    End Class

    ''' <summary>One loaded page: the element tree with html, head and body.</summary>
    Public Class HTMLDocumentClass
        Implements HTMLDocument

        Friend ReadOnly Root As HTMLElementClass
        Friend myReadyState As String = "loading"
        ''' <summary>Set by the hosting control: measures the height of text laid out at its width.</summary>
        Friend Measurer As Func(Of String, Integer)
        ''' <summary>Raised after a command changes the tree, so the host can repaint.</summary>
        Friend Event ContentChanged()

        Public Sub New(ByVal html As String)
            Root = New HTMLElementClass(Me, "#document")
            For Each n As HTMLDOMNode In HtmlParser.ParseFragment(Me, If(html, ""), "#document")
                Root.AppendChild(n)
            Next
            Dim htmlEl As HTMLElementClass = Root.Descendants().FirstOrDefault(Function(e) e.LocalName = "html")
            If htmlEl Is Nothing Then
                htmlEl = New HTMLElementClass(Me, "html")
                Dim kids As List(Of HTMLDOMNode) = Root.Children.ToList()
                Root.ReplaceChildren(New HTMLDOMNode() {htmlEl})
                Dim b As New HTMLElementClass(Me, "body")
                For Each n As HTMLDOMNode In kids
                    b.AppendChild(n)
                Next
                htmlEl.AppendChild(b)
            ElseIf Not htmlEl.Descendants().Any(Function(e) e.LocalName = "body") Then
                Dim b As New HTMLElementClass(Me, "body")
                For Each n As HTMLDOMNode In htmlEl.Children.Where(Function(c) Not (TypeOf c Is HTMLElementClass AndAlso DirectCast(c, HTMLElementClass).LocalName = "head")).ToList()
                    htmlEl.Children.Remove(n)
                    b.AppendChild(n)
                Next
                htmlEl.AppendChild(b)
            End If
        End Sub

        Friend Sub Changed()
            RaiseEvent ContentChanged()
        End Sub

        Friend Function MeasureHeight(ByVal text As String) As Integer
            If Measurer Is Nothing Then Return 0
            Return Measurer(text)
        End Function

        Friend Function Elements() As List(Of HTMLElementClass)
            Return Root.Descendants().ToList()
        End Function

        Public ReadOnly Property all As IHTMLElementCollection Implements DispHTMLDocument.all
            Get
                Return New HTMLElementCollectionClass(Elements())
            End Get
        End Property

        Public ReadOnly Property body As IHTMLElement Implements DispHTMLDocument.body
            Get
                Return Root.Descendants().FirstOrDefault(Function(e) e.LocalName = "body")
            End Get
        End Property

        ''' <summary>The style elements in document order, each parsed once into its rules.</summary>
        Public ReadOnly Property styleSheets As HTMLStyleSheetsCollection Implements DispHTMLDocument.styleSheets
            Get
                Dim sheets As New List(Of HTMLStyleSheetClass)
                For Each e As HTMLElementClass In Elements().Where(Function(x) x.LocalName = "style")
                    If e.Sheet Is Nothing Then
                        Dim sb As New System.Text.StringBuilder
                        For Each n As HTMLDOMNode In e.Children
                            Dim t As HTMLDOMTextNode = TryCast(n, HTMLDOMTextNode)
                            If t IsNot Nothing Then sb.Append(t.Data)
                        Next
                        e.Sheet = New HTMLStyleSheetClass(sb.ToString)
                    End If
                    sheets.Add(e.Sheet)
                Next
                Return New HTMLStyleSheetsCollectionClass(sheets)
            End Get
        End Property

        ''' <summary>The style rule last given for a selector, or Nothing.</summary>
        Friend Function RuleStyle(ByVal selector As String) As HTMLStyleClass
            Dim found As HTMLStyleClass = Nothing
            Dim sheets As HTMLStyleSheetsCollection = styleSheets
            For i As Integer = 0 To sheets.length - 1
                Dim r As HTMLStyleSheetRuleClass = DirectCast(sheets.item(CObj(i)), HTMLStyleSheetClass).Find(selector)
                If r IsNot Nothing Then found = DirectCast(r.style, HTMLStyleClass)
            Next
            Return found
        End Function

        Public ReadOnly Property selection As IHTMLSelectionObject Implements DispHTMLDocument.selection
            Get
                Return New HTMLSelectionObjectClass(Me)
            End Get
        End Property

        Public ReadOnly Property readyState As String Implements DispHTMLDocument.readyState
            Get
                Return myReadyState
            End Get
        End Property

        ''' <summary>Runs a command on the whole body (ForeColor, BackColor, Bold); others report False.</summary>
        Public Function execCommand(ByVal cmdID As String, Optional ByVal showUI As Boolean = False, Optional ByVal value As Object = Nothing) As Boolean Implements DispHTMLDocument.execCommand
            Dim b As HTMLElementClass = DirectCast(body, HTMLElementClass)
            If b Is Nothing Then Return False
            Return b.createTextRange().execCommand(cmdID, showUI, value)
        End Function
    End Class

    ''' <summary>A forgiving HTML reader: tags, attributes, text with entities, comments, raw style/script.</summary>
    Friend NotInheritable Class HtmlParser
        Private Sub New()
        End Sub

        Friend Shared Function ParseFragment(ByVal doc As HTMLDocumentClass, ByVal html As String, ByVal contextName As String) As List(Of HTMLDOMNode)
            Dim holder As New HTMLElementClass(doc, contextName)
            Dim stack As New List(Of HTMLElementClass) From {holder}
            Dim pos As Integer = 0
            Dim len As Integer = html.Length
            While pos < len
                Dim lt As Integer = html.IndexOf("<"c, pos)
                If lt < 0 Then lt = len
                If lt > pos Then
                    stack(stack.Count - 1).AppendChild(New HTMLDOMTextNode(System.Net.WebUtility.HtmlDecode(html.Substring(pos, lt - pos)), False))
                    pos = lt
                    Continue While
                End If
                If String.CompareOrdinal(html, pos, "<!--", 0, 4) = 0 Then
                    Dim e As Integer = html.IndexOf("-->", pos + 4, StringComparison.Ordinal)
                    e = If(e < 0, len, e + 3)
                    stack(stack.Count - 1).AppendChild(New HTMLDOMTextNode(html.Substring(pos, e - pos), True))
                    pos = e
                    Continue While
                End If
                If pos + 1 < len AndAlso (html(pos + 1) = "!"c OrElse html(pos + 1) = "?"c) Then
                    Dim e As Integer = html.IndexOf(">"c, pos)
                    pos = If(e < 0, len, e + 1)
                    Continue While
                End If
                Dim m As System.Text.RegularExpressions.Match = TagPattern.Match(html, pos)
                If Not m.Success OrElse m.Index <> pos Then
                    stack(stack.Count - 1).AppendChild(New HTMLDOMTextNode("<", False))
                    pos += 1
                    Continue While
                End If
                pos = m.Index + m.Length
                Dim name As String = m.Groups(2).Value.ToLowerInvariant
                If m.Groups(1).Value = "/" Then
                    For i As Integer = stack.Count - 1 To 1 Step -1
                        If stack(i).LocalName = name Then
                            stack.RemoveRange(i, stack.Count - i)
                            Exit For
                        End If
                    Next
                    Continue While
                End If
                Dim el As New HTMLElementClass(doc, name)
                For Each a As System.Text.RegularExpressions.Match In AttrPattern.Matches(m.Groups(3).Value)
                    Dim v As String = a.Groups(2).Value
                    If a.Groups(3).Success Then v = a.Groups(3).Value
                    If a.Groups(4).Success Then v = a.Groups(4).Value
                    el.SetAttr(a.Groups(1).Value, System.Net.WebUtility.HtmlDecode(v))
                Next
                stack(stack.Count - 1).AppendChild(el)
                Dim selfClosed As Boolean = m.Groups(4).Value = "/"
                If name = "style" OrElse name = "script" Then
                    If Not selfClosed Then
                        Dim e As Integer = html.IndexOf("</" & name, pos, StringComparison.OrdinalIgnoreCase)
                        If e < 0 Then e = len
                        el.AppendChild(New HTMLDOMTextNode(html.Substring(pos, e - pos), True))
                        Dim gt As Integer = html.IndexOf(">"c, e)
                        pos = If(gt < 0, len, gt + 1)
                    End If
                ElseIf Not selfClosed AndAlso Not el.IsVoid Then
                    stack.Add(el)
                End If
            End While
            Dim result As List(Of HTMLDOMNode) = holder.Children.ToList()
            For Each n As HTMLDOMNode In result
                n.ParentNode = Nothing
            Next
            Return result
        End Function

        Private Shared ReadOnly TagPattern As New System.Text.RegularExpressions.Regex("<(/?)([A-Za-z][\w:\-]*)((?:\s+[^\s=>/]+(?:\s*=\s*(?:""[^""]*""|'[^']*'|[^\s>]+))?)*)\s*(/?)>", System.Text.RegularExpressions.RegexOptions.Compiled)
        Private Shared ReadOnly AttrPattern As New System.Text.RegularExpressions.Regex("([^\s=>/]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?", System.Text.RegularExpressions.RegexOptions.Compiled)
    End Class

End Namespace
