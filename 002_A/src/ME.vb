Option Strict On
Option Explicit On 
Imports System.IO
Imports System.Web

''' <summary>
''' Brackets are needed because ME is the VB keyword Me.
''' </summary>
<System.CLSCompliant(False)> Public Class [ME]

	''' <summary>
	''' Raised by DoHtmlTextInit with the index read from the rendered page and the id stored by
	''' InitializeEdControl.
	''' </summary>
	Public Event TextEdited(ByVal newIndex As Integer, ByVal strIdConst As String)

	Private _txiActualIndex As Integer
	Private _txiVirtualIndex As Integer
	''' <summary>
	''' Fixed height that HandleResize and ApplyDefaultSizeArgs force onto the control.
	''' </summary>
	Private _txyHeight As Integer
	Private _idConst As String
	''' <summary>
	''' The XSL stylesheet. LoadSourceDocument must run before InitializeEdControl, because
	''' DoHtmlInit compiles this document.
	''' </summary>
	Private _xmlInitSourceDocument As Xml.XmlDocument

	Public Sub New()
		MyBase.New()

		_txyHeight = 28
		_idConst = ""
		_xmlInitSourceDocument = Nothing

		InitializeComponent()
		InitTx()
	End Sub

	Public Function GetTxiActualIndex() As Integer
		Return _txiActualIndex
	End Function

	Public Function GetIdConst() As String
		Return _idConst
	End Function

	Private Sub InitTx()
		Me.DocumentEncoding = onlyconnect.EncodingType.Unicode
		Me.OpenLinksInNewWindow = True
		Me.OptionKeyPath = ""
		Me.IsContextMenuEnabled = False

	End Sub

	''' <summary>
	''' strMcPath is joined to the file name by plain concatenation, so it must already end with
	''' a path separator.
	''' </summary>
	Public Sub LoadSourceDocument(ByVal strMcPath As String)
		Dim strSubPath As String = strMcPath + Telsavex.mc.mcGlobals.cmcFiles.cXSL_SOURCE_FILE
		_xmlInitSourceDocument = New Xml.XmlDocument
		_xmlInitSourceDocument.XmlResolver = Nothing

		Try
			_xmlInitSourceDocument.Load(strSubPath)
		Catch ex As Exception
			Dim strError As String = "Unable to open: '" + strSubPath + "'" + ex.ToString
			MessageBox.Show(strError, "McStudio Error")
		End Try

	End Sub

	''' <summary>
	''' Stores the indices and id, then renders the page and applies the fixed height.
	''' </summary>
	Public Sub InitializeEdControl(ByVal newVirtualIndex As Integer, ByVal newActualIndex As Integer, ByVal idConst As String)
		_txiVirtualIndex = newVirtualIndex
		_txiActualIndex = newActualIndex
		_idConst = idConst

		ApplyTextEdRectangleArgs(newVirtualIndex, newActualIndex)
	End Sub

	''' <summary>
	''' Reads the page's current index back from the rendered HTML. An empty or unloaded
	''' document is skipped silently.
	''' </summary>
	Private Sub DoHtmlTextInit()
		' get index of element to edit 

		Dim objHdoc As mshtml.HTMLDocument
		Dim objHdCol As mshtml.IHTMLElementCollection
		Dim objHElem As mshtml.IHTMLElement

		objHdoc = Me.Document

		If (objHdoc Is Nothing) Then
			Return
		End If

		objHdCol = ((CType(objHdoc, mshtml.DispHTMLDocument)).all)

		' skip the init step until we have an HTML document to operate on
		If (objHdCol.length = 0) Then
			Return
		End If

		Dim strIdSearchString As String = "txiActualIndex"
		Dim txiActualIndex As Integer

		' item(name, 0) returns the first element whose id or name matches, so duplicates
		' after it are ignored. A non-numeric innerText makes CInt throw.
		objHElem = CType(objHdCol.item(strIdSearchString, 0), mshtml.IHTMLElement)
		If (Not (objHElem Is Nothing)) Then
			Dim strActualIndex As String = CStr(objHElem.innerText)
			txiActualIndex = CInt(strActualIndex)
			_txiActualIndex = txiActualIndex
			RaiseEvent TextEdited(_txiActualIndex, _idConst)
		Else
			' this error can happen when more than one instance of the rsp file is open
		End If

	End Sub

	''' <summary>
	''' Transforms the XML from OH.QJ (the book index) with the stylesheet and three parameters,
	''' writes the result into sbHtml and loads it into the editor.
	''' </summary>
	Private Sub DoHtmlInit(ByVal txiActualIndex As Integer, ByVal newVirtualIndex As Integer)
		Dim args As Xml.Xsl.XsltArgumentList
		Dim writer As Xml.XmlWriter

		Dim sbHtml As System.Text.StringBuilder
		Dim sw As System.IO.StringWriter

		Dim strCleanImgName As String
		Dim ok As Xml.XmlDocument = OH.QJ()

		' Execute the transform and output the results to a StringBuilder.
		sbHtml = New System.Text.StringBuilder()
		sw = New System.IO.StringWriter(sbHtml)
		writer = Xml.XmlWriter.Create(sw)

		' Pass the parameter to the style sheet using an XsltArgumentList.
		args = New Xml.Xsl.XsltArgumentList()

		strCleanImgName = Telsavex.mc.mcGlobals.cmcFiles.FD()

		Dim bConvertedString As Boolean = False
		' The URL-encoded form is used only to test whether the name needs the
		' OH.FJ substitution and ampersand escaping. bConvertedString
		' later reverses that escaping in the output.
		Dim strCheckEncoding As String = HttpUtility.UrlPathEncode(strCleanImgName)

		If (strCheckEncoding.IndexOf(CONST_STRING_ENCODED_AMPERSAND) <> -1) Then
			bConvertedString = True
			strCleanImgName = OH.FJ(strCleanImgName)
			strCleanImgName = strCleanImgName.Replace("&", "&amp;")
		End If


		args.AddParam("imageName1", "", strCleanImgName)
		args.AddParam("pageTxiActualIndex", "", txiActualIndex.ToString)
		args.AddParam("newVirtualIndex", "", newVirtualIndex.ToString)

		Try
			'  Load the source document.
			Dim urlr As Xml.XmlUrlResolver = New Xml.XmlUrlResolver
			urlr.Credentials = System.Net.CredentialCache.DefaultCredentials
			Dim ev As System.Security.Policy.Evidence = Me.GetType.Assembly.Evidence
			' Stylesheet imports and includes are resolved with default credentials, under the
			' evidence of this assembly.
			Dim xqr As Xml.XmlSecureResolver = New Xml.XmlSecureResolver(urlr, ev)
			Dim stx As Xml.Xsl.XsltSettings

			' Turns off the XSLT document() function and turns on embedded script.
			stx = New Xml.Xsl.XsltSettings(False, True)

			' If there is a XsltSettings object, use the appropriate Load() method.
			Dim xsl As Xml.Xsl.XslCompiledTransform = New Xml.Xsl.XslCompiledTransform()
			xsl.Load(_xmlInitSourceDocument, stx, xqr)
			xsl.Transform(ok, args, writer)

		Catch ex As Exception
			' The error is shown but not rethrown, so LoadDocument still runs with whatever
			' sbHtml holds.
			Dim result As DialogResult = MessageBox.Show(ex.ToString(), "McStudio Error")

		End Try
		If (bConvertedString) Then
			' StringBuilder.Replace changes sbHtml in place, so the reload below sees the
			' unescaped text.
			sbHtml.Replace("&amp;", "&")
		End If

		LoadDocument(sbHtml.ToString)

	End Sub

	Private Sub DoInit(ByVal newVirtualIndex As Integer, ByVal txiActualIndex As Integer)
		Me.DoHtmlInit(txiActualIndex, newVirtualIndex)
	End Sub

	Public Function GetTxyHeight() As Integer
		Return _txyHeight
	End Function

	''' <summary>
	''' Whatever height a caller or layout sets, it is pinned back to _txyHeight, while the
	''' width stays free.
	''' </summary>
	Private Sub HandleResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Me.Height = _txyHeight
	End Sub

	Private Sub DisposeTx()
		_xmlInitSourceDocument = Nothing

	End Sub

	Private Sub ApplyDefaultSizeArgs()
		Me.Height = GetTxyHeight()
	End Sub

	''' <summary>
	''' Only mousedown does any work. On an element whose id starts with
	''' CONST_CUSTOM_ACTION_NAVIGATION, the back and forward ids re-read the index. Any other
	''' such id re-reads it only if the text after its first two characters parses as an
	''' integer, and a failed parse is swallowed.
	''' </summary>
	Private Sub HandleHtmlEvent(ByVal sender As Object, ByVal e As onlyconnect.HtmlEventArgs) Handles MyBase.HtmlEvent
		Dim ievt As mshtml.IHTMLEventObj = e.Event
		Dim evtType As String
		Dim strElemTagName As String
		Dim strElemClassName As String
		Dim strElemID As String
		Dim strElementHTML As String
		Dim strOutput As String

		evtType = ievt.type
		Select Case evtType
			Case "mouseover"
			Case "mouseout"
			Case "click"
			Case "mousedown"
				strOutput = ""

				strElemID = ievt.srcElement.id
				strElemClassName = ievt.srcElement.className
				strElemTagName = ievt.srcElement.tagName
				strElementHTML = ievt.srcElement.outerHTML

				If (strElemID.StartsWith(CONST_CUSTOM_ACTION_NAVIGATION)) Then
					Dim intNavAction As Integer
					Dim strSwitch As String = strElemID
					Dim strNumberValue As String
					Select Case strSwitch
						Case cHTML_NAV_BACK

							DoHtmlTextInit()
							Return
						Case cHTML_NAV_FWD
							DoHtmlTextInit()
							Return

						Case Else
							Try
								strNumberValue = (strElemID.Substring(2))

								intNavAction = CInt(strNumberValue)
								DoHtmlTextInit()
							Catch ex As Exception
								'just eat error
							End Try
							Return
					End Select

				End If
				' Example: a 30-character outerHTML becomes its first 10 characters, " ... "
				' and its last 10, which is 25 characters.
				If (strElementHTML.Length > 20) Then
					Dim len As Integer = strElementHTML.Length()
					strElementHTML = strElementHTML.Substring(0, 10) + " ... " + strElementHTML.Substring(len - 10)
				End If

				strOutput = strOutput + ": TagName=" + strElemTagName + ": " + strElemID + ": " + strElemClassName + ": " + strElementHTML

			' Collects the selected range's HTML and the selection type into s.
			Case "selectionexpand"
				' end editing text.

				Dim s As String = ""

				Dim txiRange As mshtml.IHTMLTxtRange = CType((CType(Document, mshtml.DispHTMLDocument)).selection.createRange(), mshtml.IHTMLTxtRange)

				s = s + vbCrLf + txiRange.htmlText + vbCrLf


				s = s + "type=" + (CType(Document, mshtml.DispHTMLDocument)).selection.type

		End Select

	End Sub

	''' <summary>
	''' Renders the page first, then resets the height.
	''' </summary>
	Private Sub ApplyTextEdRectangleArgs(ByVal newVirtualIndex As Integer, ByVal newActualIndex As Integer)
		DoInit(newVirtualIndex, newActualIndex)
		ApplyDefaultSizeArgs()
	End Sub

End Class
