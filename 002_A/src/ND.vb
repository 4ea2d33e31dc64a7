Imports onlyconnect
Imports Telsavex.mc.mcGlobals
Imports Telsavex.mc.mcDlgs
Imports System.Xml
Imports System.Xml.Xsl
Imports mshtml

''' <summary>
''' An onlyconnect.HtmlEditor that shows one stored item at a time. LoadXsltFile must run first
''' to compile the template. DisplayDoc then loads the item and waits for the page, applies
''' style rules on its first call, highlights or rebuilds the heads, and sizes itself to the
''' body. EstablishStyleSheetModels and EstablishStyleSheetModels2 can later restyle the page
''' already shown.
''' </summary>
<CLSCompliant(False)> _
Public Class ND

#Region "Class Variables Declared"

    ''' <summary>
    ''' Subtracted from Parent.Height to get the container height that goes to the template and
    ''' to the footer element, so despite its name it is a vertical offset. For example, a
    ''' parent 600 high gives 600 - 98 = 502.
    ''' </summary>
    Private m_intCutOffWidth As Integer = 98
    ''' <summary>
    ''' Taken off the container height as well when the footer is shown. With a parent 600 high
    ''' the value becomes 600 - 98 - 30 = 472.
    ''' </summary>
    Private m_intCutOffHeight As Integer = 30
    ''' <summary>
    ''' Compiled by LoadXsltFile and reused by both load routines for every item. DestroyContext
    ''' sets it back to Nothing.
    ''' </summary>
    Private m_objTransform As System.Xml.Xsl.XslCompiledTransform = Nothing
    ''' <summary>
    ''' Created again by each LoadXsltFile call and released in DestroyContext.
    ''' </summary>
    Private m_xmlDocument As System.Xml.XmlDocument = Nothing

    ''' <summary>
    ''' Holds the TB() id of the last item given to LoadNwsMemDocument. ResetBasedOnDefaults and
    ''' EstablishStyleSheetModels2 look the item up again by this id, so it must still resolve
    ''' after the item is displayed. It is empty until the first display.
    ''' </summary>
    Private m_strJustInjectedNodeCriterionId As String
    ''' <summary>
    ''' Despite its name, it holds the cut-off height last passed to LoadNwsMemDocument.
    ''' EstablishStyleSheetModels2 uses it to redisplay the same item at the same height.
    ''' </summary>
    Private m_intVisibleTreeNodeCriterionIdStructuralCounter As Integer
    ''' <summary>
    ''' The only entry added to myCtrlContextMenu. Its Click is handled by DsSelected.
    ''' </summary>
    Private WithEvents mniSelection As MenuItem
    ''' <summary>
    ''' Marker text that RCTraditional looks for in the heads element's HTML to decide whether
    ''' that HTML is rebuilt.
    ''' </summary>
    Private strHr As String = EM.C(18894)
    ''' <summary>
    ''' Shared by every instance and False at start. While it is True, the wait loops in
    ''' LoadNwsMemDocument and RCEntry spin without Application.DoEvents, and XOver ignores
    ''' every HTML event.
    ''' </summary>
    Private Shared m_bInterceptPopup As Boolean = False
#End Region

#Region "Class Public Events"

    ''' <summary>
    ''' Raised by XOver when the clicked element's class equals EM.C(18718).
    ''' </summary>
    Public Event AttachmentSelected()

#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponentPlus must run before InitializeComponentPlusPlus. The first creates
    ''' myCtrlContextMenu and the second adds mniSelection to it, so the Add would meet a
    ''' Nothing menu if the order were swapped.
    ''' </summary>
    Public Sub New()
        'Call base class constructor. 
        MyBase.New()
        InitializeComponentPlus()
        InitializeComponentPlusPlus()
    End Sub
#End Region

    Private Sub InitializeComponentPlusPlus()

        DocumentEncoding = EncodingType.UTF8

        OpenLinksInNewWindow = True

        OptionKeyPath = ""
        IsContextMenuEnabled = False

        Me.mniSelection = New System.Windows.Forms.MenuItem(EM.C(14268))
        Dim intItemIndex As Integer = Me.myCtrlContextMenu.MenuItems.Add(Me.mniSelection)

        m_intVisibleTreeNodeCriterionIdStructuralCounter = 0
        m_strJustInjectedNodeCriterionId = ""
    End Sub

    ''' <summary>
    ''' This routine loads the xslt file used for all transforms of this control.
    ''' </summary>
    ''' <param name="strXsltFileName"></param>
    ''' <remarks></remarks>
    Public Sub LoadXsltFile(ByVal strXsltFileName As String)
        'This function opens the xsl file from the xml directory.
        Dim strXsltFilePath As String = strXsltFileName & cmcFiles.Y
        ' Both objects are replaced before the load is tried. A failed load therefore discards
        ' the previously compiled template instead of keeping it.
        m_objTransform = New XslCompiledTransform
        m_xmlDocument = New XmlDocument

        ' The path is the given name with cmcFiles.Y appended. Neither handler rethrows, so
        ' the caller continues whether or not the template compiled.
        Try
            Dim xrXslReader As XmlReader
            Dim m_xrsSettings As New XmlReaderSettings
            ' This lets the stylesheet file carry a DOCTYPE. With the default setting the
            ' reader throws an XmlException on a DTD, and that would fall to the general
            ' handler below.
            m_xrsSettings.ProhibitDtd = False
            m_xrsSettings.ValidationType = ValidationType.None
            xrXslReader = System.Xml.XmlReader.Create(strXsltFilePath, m_xrsSettings)
            ' Load compiles the whole stylesheet here. Compile errors surface as
            ' XsltException, which is caught by the general handler.
            Try
                m_objTransform.Load(xrXslReader)
            Finally
                xrXslReader.Close()
            End Try
        Catch ex1 As System.ArgumentException
            Dim strMessage As String
            Dim strCaption As String = EM.C(6409)
            strMessage = ""
            strMessage = strMessage & EM.C(14297) & strXsltFilePath & EM.C(14320)
            ' The parameter-name line is added only when ParamName is set and is not all
            ' blanks.
            If (ex1.ParamName IsNot Nothing) Then
                If (ex1.ParamName.Trim.Length > 0) Then
                    strMessage = strMessage & EM.C(13010) & ex1.ParamName & EM.C(9740)
                End If
            End If
            strMessage = strMessage & EM.C(13033) & ex1.Message & EM.C(9740)
            strMessage = strMessage & EM.C(9740)
            strMessage = strMessage & EM.C(14327)
            strMessage = strMessage & EM.C(9740)
            strMessage = strMessage & EM.C(14430)
            strMessage = strMessage & EM.C(14590)

            strMessage = strMessage & EM.C(9740)

            MessageBox.Show(strMessage, strCaption)
        Catch ex As Exception
            Dim strMessage As String
            Dim strCaption As String = EM.C(6409)
            strMessage = EM.C(14297) & strXsltFilePath & EM.C(14764) & ex.ToString
            Dim drPrompt As DialogResult = MessageBox.Show(strMessage, strCaption)
        End Try
    End Sub

    ''' <summary>
    ''' Returns text from the item that mcApp.SE() resolves from this item through IB and then
    ''' PB. It returns empty for Nothing input, for an item of kind DC.f.C, or when no linked
    ''' item is found. bNews selects RB() and bCrdy selects UB(). When both flags are False the
    ''' result falls back to RB(), and when both are True, RB() wins because bNews is tested
    ''' first. The callers pass (True, False) and (False, True).
    ''' </summary>
    Private Function GetLinkedNodeText(ByVal objNwsMemData As DC, ByVal bNews As Boolean, ByVal bCrdy As Boolean) As String
        If (objNwsMemData Is Nothing) Then
            Return String.Empty
        End If
        If (objNwsMemData.OB() = DC.f.C) Then
            Return String.Empty
        End If
        Dim objLinkedData As DC
        Dim strItemId As String
        Dim bFlag As Boolean
        Dim mcApp As FG = FG.A
        bFlag = False
        strItemId = mcApp.SE().IB(objNwsMemData, bFlag)
        objLinkedData = mcApp.SE().PB(strItemId, True)
        If (objLinkedData Is Nothing) Then
            Return String.Empty
        End If
        If (bNews) Then
            Return objLinkedData.RB()
        End If
        If (bCrdy) Then
            Return objLinkedData.UB()
        End If
        Return objLinkedData.RB()
    End Function

    ''' <summary>
    ''' Builds a chain of UB() texts by calling KB first on the item and then on each result
    ''' until KB gives Nothing. A Nothing item yields the fixed text EM.C(14775) instead. The
    ''' caller receives a StringBuilder holding the finished chain.
    ''' </summary>
    Private Function BuildNodeChain(ByVal objNwsMemData As DC) As System.Text.StringBuilder
        Dim sbChain As New System.Text.StringBuilder
        If (objNwsMemData Is Nothing) Then
            sbChain.Append(EM.C(14775))
        Else
            Dim objParentData As DC
            Dim mcApp As FG
            Dim strChain As String
            Dim strSeparator As String = EM.C(14792)
            strChain = ""
            mcApp = FG.A
            objParentData = mcApp.SE().KB(objNwsMemData)
            ' Each node met later is put in front of the text gathered so far, so the last
            ' node visited comes first. For example, visiting X (kind D), then Y (kind C),
            ' then Z (kind I) gives "X", then "Y" & sep & "X", then "Z" & sep & "Y" & sep &
            ' "X".
            Do While objParentData IsNot Nothing
                Select Case objParentData.OB()
                    ' Kind E nodes, and any kind not listed, add nothing, but the walk still
                    ' goes on past them.
                    Case DC.f.E
                    Case DC.f.C, DC.f.D, DC.f.I, DC.f.J, DC.f.M
                        If (strChain.Length = 0) Then
                            strChain = objParentData.UB()
                        Else
                            strChain = objParentData.UB() & strSeparator & strChain
                        End If
                End Select
                objParentData = mcApp.SE().KB(objParentData)
            Loop
            sbChain.Append(strChain)
        End If
        Return sbChain
    End Function

    ''' <summary>
    ''' Writes the body's inline background colour as EM.C(14799) followed by the given value.
    ''' It does nothing when there is no document or no body. Callers pass a KG.GetHtmlColorText value, or an
    ''' empty string for kinds with no margin rule, in which case only the prefix is written.
    ''' </summary>
    Private Sub SetDocBackColor(ByVal strColor As String)
        Dim htmlTextRange As HTMLDocument = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return
        End If
        Dim sbIfBodyElement As IHTMLElement = htmlTextRange.body
        If (sbIfBodyElement Is Nothing) Then
            Return
        End If
        sbIfBodyElement.style.backgroundColor = EM.C(14799) & strColor
    End Sub

    ''' <summary>
    ''' Copies the template output into the page that is already loaded, matching on element
    ''' ids. Listed sections get shown or hidden, hidden sections get blanked, and content
    ''' sections get new inner HTML. It returns without effect when the document has no elements
    ''' yet. Page elements that appear in none of the id lists keep whatever they held before.
    ''' </summary>
    Private Sub ApplyTemplateSections(ByVal sbTransformed As System.Text.StringBuilder)
        Dim strDisplayIds() As String
        Dim strHiddenIds() As String
        Dim strContentIds() As String
        Dim htmlTextRange As HTMLDocument = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return
        End If
        If (htmlTextRange.all Is Nothing) Then
            Return
        End If
        If (htmlTextRange.all.length = 0) Then
            Return
        End If
        Dim objHtmlElement As IHTMLElement
        Dim bVisible As Boolean
        Dim strVisibility As String
        Dim strId As String
        Dim strInnerXml As String
        Dim objXmlNode As System.Xml.XmlNode
        Dim objRootNode As System.Xml.XmlNode
        Dim objXmlDocument As New System.Xml.XmlDocument
        ' The replacement is made in the caller's own builder before parsing. LoadXml needs
        ' well-formed output, so empty or broken output, such as after a failed transform,
        ' raises an XmlException that is not caught in this method.
        sbTransformed.Replace(Chr(160), EM.C(14802))
        objXmlDocument.LoadXml(sbTransformed.ToString)
        objRootNode = objXmlDocument.DocumentElement
        Dim mcApp As FG

        ' Each id is used both inside the XPath query against the output and as the id of the
        ' page element. The two must match for a section to be updated.
        strDisplayIds = New String() {EM.C(14815), EM.C(14834), EM.C(14875), EM.C(14930), EM.C(14949), _
            EM.C(14970), EM.C(14995), EM.C(15014), EM.C(15043), EM.C(15074), _
            EM.C(15101), EM.C(15124), EM.C(15153), EM.C(15190), EM.C(15223), _
            EM.C(15270), EM.C(15307), EM.C(15342), EM.C(15381), EM.C(15420)}
        For Each strId In strDisplayIds
            ' Only the first matching node is used. If the output has no node for an id, the
            ' page element is left exactly as it was.
            objXmlNode = objRootNode.SelectSingleNode(EM.C(15455) & strId & EM.C(15480))
            If (objXmlNode IsNot Nothing) Then
                strVisibility = OH.FI(objXmlNode.Attributes, EM.C(15485), "", False)
                ' The section is visible unless its attribute value matches EM.C(15496) under
                ' MG.ContainsText.
                bVisible = Not MG.ContainsText(EM.C(15496), strVisibility, True)
                objHtmlElement = htmlTextRange.all.item(strId, 0)
                If (objHtmlElement IsNot Nothing) Then
                    ' Display is set to one of two strings. CursorIsOnCopyRight later compares
                    ' inline display with EM.C(582) to decide visibility.
                    objHtmlElement.style.display = CStr(IIf(bVisible, EM.C(15523), EM.C(582)))
                End If
            End If
        Next

        ' For these ids, finding the node in the output is enough. The element is then
        ' blanked, and when it has a style it is also hidden, moved and resized; the attribute
        ' value that is read does not change what happens.
        strHiddenIds = New String() {EM.C(15536), EM.C(15559), EM.C(15578), EM.C(15605)}
        For Each strId In strHiddenIds
            objXmlNode = objRootNode.SelectSingleNode(EM.C(15455) & strId & EM.C(15480))
            If (objXmlNode IsNot Nothing) Then
                strVisibility = OH.FI(objXmlNode.Attributes, EM.C(15485), "", False)
                objHtmlElement = htmlTextRange.all.item(strId, 0)
                If (objHtmlElement IsNot Nothing) Then
                    If (objHtmlElement.style Is Nothing) Then
                        ' CType throws InvalidCastException unless the top-level control is an
                        ' FG. The element's inner HTML is still cleared afterwards.
                        mcApp = CType(Me.TopLevelControl, FG)
                        mcApp.HK(EM.C(15638) & strId)
                    Else
                        objHtmlElement.style.visibility = EM.C(15711)
                        objHtmlElement.style.left = EM.C(15724)
                        objHtmlElement.style.top = EM.C(15724)
                        objHtmlElement.style.width = EM.C(15733)
                    End If
                    objHtmlElement.innerHTML = EM.C(15742)
                End If
            End If
        Next

        ' For these ids, the inner XML of the output node is passed through OH.JJ and replaces
        ' the element's inner HTML completely.
        strContentIds = New String() {EM.C(15745), EM.C(15776), EM.C(15801), EM.C(15830), EM.C(15873), _
            EM.C(15894), EM.C(15917), EM.C(15938), EM.C(15991), EM.C(16056), _
            EM.C(16073), EM.C(16128), EM.C(16173), EM.C(16228), EM.C(16287), _
            EM.C(16330), EM.C(16385), EM.C(16432), EM.C(16477), EM.C(16528)}
        For Each strId In strContentIds
            objXmlNode = objRootNode.SelectSingleNode(EM.C(15455) & strId & EM.C(15480))
            If (objXmlNode IsNot Nothing) Then
                strInnerXml = objXmlNode.InnerXml
                strInnerXml = OH.JJ(strInnerXml)
                objHtmlElement = htmlTextRange.all.item(strId, 0)
                If (objHtmlElement IsNot Nothing) Then
                    objHtmlElement.innerHTML = strInnerXml
                End If
            End If
        Next

        ' This runs last, so the footer height is worked out again after the sections have
        ' changed.
        ResetBasedOnDefaults()
    End Sub

    ''' <summary>
    ''' This procedure takes in the data of an item and transforms it into the document via XSLT.
    ''' </summary>
    ''' <param name="objNwsMemData">The item data to be transformed.</param>
    ''' <param name="CuttoffHeight">The cut off height passed to the xslt.</param>
    ''' <remarks></remarks>
    Private Sub LoadDocumentViaXslt(ByVal objNwsMemData As GC, ByVal CuttoffHeight As Integer)

        Dim xsltArgs As XsltArgumentList
        Dim strPathToFolderContainingImages As String
        Dim objXmlWriter As XmlWriter
        Dim intContainerHeight As Integer

        ' The five display flags come from mcApp.UJ(). When it returns Nothing, all five are
        ' False and the template receives "false" for each.
        Dim mcApp As FG = FG.A
        Dim eeCur As GF = mcApp.UJ()
        Dim bIsCrc As Boolean = mcApp.TE()
        Dim bIsEE As Boolean
        Dim bShowFooter As Boolean
        Dim bShowWordsHref As Boolean
        Dim bShowDbImage As Boolean
        Dim bShowOrigImage As Boolean
        If (eeCur Is Nothing) Then
            bIsEE = False
            bShowFooter = False
            bShowDbImage = False
            bShowOrigImage = False
            bShowWordsHref = False
        Else
            bIsEE = eeCur.AutoExpandPageNumber
            bShowFooter = eeCur.ShowPagePath
            bShowDbImage = eeCur.ShowPageTitle
            bShowOrigImage = eeCur.ShowPageText
            bShowWordsHref = eeCur.Visible
        End If
        ' The original image stays enabled only when both the UJ() setting and UG.Z for this
        ' item are True.
        If (bShowOrigImage) Then
            bShowOrigImage = UG.Z(objNwsMemData)
        End If

        Dim mdi As DC = mcApp.UE()
        Dim sbNodeChain As System.Text.StringBuilder = BuildNodeChain(objNwsMemData)

        Dim strNews As String = GetLinkedNodeText(objNwsMemData, True, False)
        Dim strCrdy As String = GetLinkedNodeText(objNwsMemData, False, True)
        Dim bSpecial As Boolean = False
        Static bKeepHeaderInvisible As Boolean = True
        If (bKeepHeaderInvisible) Then
            bKeepHeaderInvisible = False
            bSpecial = True
        End If

        ' The item's VB() text is turned into the input document by OH.ZJ, using EM.C(16575).
        Dim strModifiedDocument As String = objNwsMemData.VB()
        Dim objXmlDocument As System.Xml.XmlDocument = OH.ZJ(EM.C(16575), strModifiedDocument)
        Dim sb As New System.Text.StringBuilder
        ' The transform output is collected into sb through this StringWriter, and
        ' ApplyTemplateSections later parses it.
        Dim sw As New System.IO.StringWriter(sb)
        objXmlWriter = XmlWriter.Create(sw)

        'The container of the docking form.
        intContainerHeight = Parent.Height - m_intCutOffWidth
        ' Parent must be set, or Parent.Height throws. For example, a height of 600 gives 502
        ' without the footer and 472 with it, and the value is sent with the suffix
        ' EM.C(6500).
        If (bShowFooter) Then
            intContainerHeight = intContainerHeight - m_intCutOffHeight
        End If

        xsltArgs = New XsltArgumentList

        strPathToFolderContainingImages = cmcFiles.FD()

        ' The type defaults to 1. Only kind-M items supply XC(), through an implicit
        ' conversion to MC that throws InvalidCastException if the object is not an MC.
        Dim intNwsMemType As Integer = 1
        If objNwsMemData.OB() = DC.f.M Then
            Dim m_doc As MC = objNwsMemData
            intNwsMemType = m_doc.XC()
        End If

        Dim bLinksFlag As Boolean = False
        Dim bHasLinks As Boolean = mcApp.SE().LB(objNwsMemData, bLinksFlag)

        ' Only kind-I items get coordinates, from QE(). Convert.ToInt16 throws
        ' OverflowException for values outside -32768 to 32767, and other kinds send 0.
        Dim sX As Short = 0
        Dim sY As Short = 0
        If (objNwsMemData.OB() = DC.f.I) Then
            sX = System.Convert.ToInt16(mcApp.QE().O())
            sY = System.Convert.ToInt16(mcApp.QE().S())
        End If

        ' Every parameter uses the empty namespace. Booleans are lower-cased to "true" or
        ' "false" before being sent. Adding the same name twice makes AddParam throw
        ' ArgumentException, so the EM.C names must stay distinct. This routine sends three
        ' more parameters than the kind-C routine.
        xsltArgs.AddParam(EM.C(6299), "", strPathToFolderContainingImages)
        xsltArgs.AddParam(EM.C(16584), "", bIsCrc.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16605), "", bIsEE.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16640), "", bShowFooter.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16661), "", bShowDbImage.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16684), "", bShowOrigImage.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16705), "", bShowWordsHref.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16736), "", strNews)
        xsltArgs.AddParam(EM.C(16777), "", strCrdy)
        xsltArgs.AddParam(EM.C(16824), "", sbNodeChain.ToString)
        xsltArgs.AddParam(EM.C(16847), "", objNwsMemData.RB())
        xsltArgs.AddParam(EM.C(16868), "", intContainerHeight.ToString & EM.C(6500))
        xsltArgs.AddParam(EM.C(16895), "", intNwsMemType.ToString)
        xsltArgs.AddParam(EM.C(16918), "", CuttoffHeight.ToString)
        xsltArgs.AddParam(EM.C(16943), "", bHasLinks.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16972), "", sX.ToString)
        xsltArgs.AddParam(EM.C(17007), "", sY.ToString)

        ' A failed transform is reported but not rethrown. The method then returns without
        ' patching the page.
        Try
            'This will prepare the result of the item sent in above.
            m_objTransform.Transform(objXmlDocument, xsltArgs, objXmlWriter)
        Catch ex As Exception
            Dim strMessage As String
            Dim strCaption As String = EM.C(6409)
            strMessage = ex.ToString
            MessageBox.Show(strMessage, strCaption)
            Return
        End Try

        Dim strMargins As String = ""

        Select Case objNwsMemData.OB()
            Case DC.f.I, DC.f.J
                strMargins = KG.GetHtmlColorText(KG.DefaultThemeColor)
            Case DC.f.M
                strMargins = KG.GetHtmlColorText(KG.CODE_view_text_bg_Color())
        End Select

        Me.SetDocBackColor(strMargins)

        ' Nothing here loads sb as a page. The output reaches the screen only through
        ' ApplyTemplateSections patching the document already loaded, so an empty document
        ' shows no change.
        Me.ApplyTemplateSections(sb)
    End Sub

    ''' <summary>
    ''' Puts cmcFiles.KD() into the EM.C(17036) format string and appends EM.C(9740).
    ''' String.Format throws FormatException if the format refers to any placeholder above {0}.
    ''' </summary>
    Public Function ItemPreparedHREF() As String
        Dim sbItemPreparedHref As System.Text.StringBuilder
        Dim strHref As String = EM.C(17036)

        sbItemPreparedHref = New System.Text.StringBuilder
        sbItemPreparedHref.Append(String.Format(strHref, cmcFiles.KD()) & EM.C(9740))

        Return sbItemPreparedHref.ToString
    End Function

    ''' <summary>
    ''' This routine performs the XSLT transform for a top item and loads the resulting document.
    ''' </summary>
    ''' <param name="objNwsMemData">The item data to be transformed.</param>
    ''' <param name="CuttoffHeight">The cut off height passed to the xslt.</param>
    ''' <remarks></remarks>
    Private Sub LoadDocumentViaXsltFromTheDoorInLofNo(ByVal objNwsMemData As DC, ByVal CuttoffHeight As Integer)

        Dim xsltArgs As XsltArgumentList
        Dim objXmlWriter As XmlWriter
        Dim intContainerHeight As Integer

        ' The settings and parameter values are gathered the same way as in
        ' LoadDocumentViaXslt, without the original-image check against the item.
        Dim mcApp As FG = FG.A
        Dim eeCur As GF = mcApp.UJ()
        Dim bIsCrc As Boolean = mcApp.TE()
        Dim bIsEE As Boolean
        Dim bShowFooter As Boolean
        Dim bShowWordsHref As Boolean
        Dim bShowDbImage As Boolean
        Dim bShowOrigImage As Boolean
        If (eeCur Is Nothing) Then
            bIsEE = False
            bShowFooter = False
            bShowDbImage = False
            bShowOrigImage = False
            bShowWordsHref = False
        Else
            bIsEE = eeCur.AutoExpandPageNumber
            bShowFooter = eeCur.ShowPagePath
            bShowDbImage = eeCur.ShowPageTitle
            bShowOrigImage = eeCur.ShowPageText
            bShowWordsHref = eeCur.Visible
        End If

        Dim mdi As DC = mcApp.UE()
        Dim sbNodeChain As System.Text.StringBuilder = BuildNodeChain(objNwsMemData)

        Dim strNews As String = GetLinkedNodeText(objNwsMemData, True, False)
        Dim strCrdy As String = GetLinkedNodeText(objNwsMemData, False, True)
        Dim bSpecial As Boolean = False
        ' This is a Static local, so it is kept per control instance and belongs to this
        ' routine alone. It is True only until the first call, which takes the bSpecial path
        ' and loads the whole transformed page. Later calls only patch sections.
        Static bKeepHeaderInvisible As Boolean = True
        If (bKeepHeaderInvisible) Then
            bKeepHeaderInvisible = False
            bSpecial = True
        End If

        Dim strPathToFolderContainingImages As String
        Dim strModifiedDocument As String = objNwsMemData.VB()
        Dim objXmlDocument As System.Xml.XmlDocument = OH.ZJ(EM.C(17200), strModifiedDocument)
        Dim sb As New System.Text.StringBuilder
        Dim sw As New System.IO.StringWriter(sb)
        objXmlWriter = XmlWriter.Create(sw)

        'The container of the docking form.
        intContainerHeight = Parent.Height - m_intCutOffWidth
        If (bShowFooter) Then
            intContainerHeight = intContainerHeight - m_intCutOffHeight
        End If

        xsltArgs = New XsltArgumentList

        strPathToFolderContainingImages = cmcFiles.FD()

        ' On the first call only, the image path is rewritten when its URL path-encoded form
        ' contains EM.C(6282). It goes through OH.FJ, and then every EM.C(6285) is replaced
        ' with EM.C(6288) before the path goes to the template.
        Dim bPathEscaped As Boolean = False
        If (bSpecial) Then
            Dim strEncodedPath As String = System.Web.HttpUtility.UrlPathEncode(strPathToFolderContainingImages)
            If (strEncodedPath.IndexOf(EM.C(6282)) <> -1) Then
                bPathEscaped = True
                strPathToFolderContainingImages = OH.FJ(strPathToFolderContainingImages)
                strPathToFolderContainingImages = strPathToFolderContainingImages.Replace(EM.C(6285), EM.C(6288))
            End If
        End If

        Dim intNwsMemType As Integer = 1
        If objNwsMemData.OB() = DC.f.M Then
            Dim m_doc As MC
            m_doc = objNwsMemData
            intNwsMemType = m_doc.XC()
        End If

        ' Same parameter names as in LoadDocumentViaXslt. There are no links flag and no
        ' coordinates here.
        xsltArgs.AddParam(EM.C(6299), "", strPathToFolderContainingImages)
        xsltArgs.AddParam(EM.C(16584), "", bIsCrc.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16605), "", bIsEE.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16640), "", bShowFooter.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16661), "", bShowDbImage.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16684), "", bShowOrigImage.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16705), "", bShowWordsHref.ToString.ToLower)
        xsltArgs.AddParam(EM.C(16736), "", strNews)
        xsltArgs.AddParam(EM.C(16777), "", strCrdy)
        xsltArgs.AddParam(EM.C(16824), "", sbNodeChain.ToString)
        xsltArgs.AddParam(EM.C(16847), "", objNwsMemData.RB())
        xsltArgs.AddParam(EM.C(16868), "", intContainerHeight.ToString & EM.C(6500))
        xsltArgs.AddParam(EM.C(16895), "", intNwsMemType.ToString)
        xsltArgs.AddParam(EM.C(16918), "", CuttoffHeight.ToString)

        ' Both handlers show the same prefixed message, and neither stops the method.
        Try
            'This will prepare the result of the item sent in above.
            m_objTransform.Transform(objXmlDocument, xsltArgs, objXmlWriter)
        Catch exXslt As System.Xml.Xsl.XsltException
            Dim strMessage As String
            Dim strCaption As String = EM.C(6409)
            strMessage = EM.C(17209) & exXslt.ToString
            Dim drPrompt As DialogResult = MessageBox.Show(strMessage, strCaption)
        Catch ex As Exception
            Dim strMessage As String
            Dim strCaption As String = EM.C(6409)
            strMessage = EM.C(17209) & ex.ToString
            Dim drPrompt As DialogResult = MessageBox.Show(strMessage, strCaption)
        End Try

        ' Only the first call loads a page. It first undoes the path substitution across the
        ' whole output, then replaces every EM.C(17240) with objWf.M() and every EM.C(17277)
        ' with the prepared href.
        If (bSpecial) Then
            Try
                If (bPathEscaped) Then
                    ' The reverse replacement runs over all of sb. Any EM.C(6288) the template
                    ' wrote elsewhere is also turned into EM.C(6285).
                    sb.Replace(EM.C(6288), EM.C(6285))
                End If
                Dim objWf As WF = mcApp.SE()
                Dim strReplacement As String = objWf.M()
                sb.Replace(EM.C(17240), strReplacement)
                Dim strHref As String = ItemPreparedHREF()
                sb.Replace(EM.C(17277), strHref)
                LoadDocument(sb.ToString)
            Catch ex As Exception
                Dim dlgError As AF
                Dim strDetails As String = ex.ToString
                Dim strTitle As String = EM.C(17312)
                dlgError = New AF
                dlgError.ShowMessage(strTitle, strDetails)
                dlgError.Width = 400
                Dim drResult As DialogResult = dlgError.ShowDialog()
                dlgError.Dispose()
                bKeepHeaderInvisible = True
                Throw
            End Try
        Else
            ' Later calls set the body colour from KG.DefaultThemeColor and patch the current page from sb.
            Dim strMargins As String = KG.GetHtmlColorText(KG.DefaultThemeColor)
            Me.SetDocBackColor(strMargins)
            Me.ApplyTemplateSections(sb)
        End If
    End Sub

    ''' <summary>
    ''' This procedure loads the document for the item and waits until it is ready.
    ''' </summary>
    ''' <param name="objNwsMemData"></param>
    ''' <param name="intCuttoffHeight"></param>
    ''' <remarks></remarks>
    Private Sub LoadNwsMemDocument(ByVal objNwsMemData As DC, ByVal intCuttoffHeight As Integer)
        ' This Static flag guards against re-entry. The wait below pumps messages, so an event
        ' handler may call DisplayDoc again during a load, and that nested call returns at
        ' once without loading anything.
        Static bDisplayingDocumentRightNow As Boolean
        If (Not bDisplayingDocumentRightNow) Then
            bDisplayingDocumentRightNow = True
            Try
                ' Records the cut-off height and the item id so that ResetBasedOnDefaults and
                ' EstablishStyleSheetModels2 can find this item again.
                m_intVisibleTreeNodeCriterionIdStructuralCounter = intCuttoffHeight
                m_strJustInjectedNodeCriterionId = objNwsMemData.TB()
                ' Kind C uses the routine that loads a whole page on its first call. Kinds I, J
                ' and M use DirectCast to GC, which throws InvalidCastException for any other
                ' object. Other kinds load nothing but still go through the wait.
                Select Case objNwsMemData.OB()
                    Case DC.f.C
                        Me.LoadDocumentViaXsltFromTheDoorInLofNo(objNwsMemData, intCuttoffHeight)
                    Case DC.f.I
                        LoadDocumentViaXslt(DirectCast(objNwsMemData, GC), intCuttoffHeight)
                    Case DC.f.J
                        LoadDocumentViaXslt(DirectCast(objNwsMemData, GC), intCuttoffHeight)
                    Case DC.f.M
                        LoadDocumentViaXslt(DirectCast(objNwsMemData, GC), intCuttoffHeight)
                End Select

                'This while loop prevents all dom processing until everthing is loaded into memory.
                Dim iLoopCounter As Integer = 0
                Dim iLoopMax As Integer = 1000000
                Dim bDocumentSanity As Boolean = True
                ' The loop waits until ReadyState equals EM.C(17341). After 1,000,000 passes it
                ' also checks, on every pass, for a missing document, element collection, body or
                ' body text. It exits early only when one of those checks fails.
                Do While Not (Me.ReadyState = EM.C(17341)) And bDocumentSanity
                    If (m_bInterceptPopup) Then
                    Else
                        ' Pumping messages lets the browser finish loading. While
                        ' m_bInterceptPopup is set the loop only spins.
                        Application.DoEvents()
                    End If
                    iLoopCounter += 1
                    If iLoopCounter > iLoopMax Then
                        Dim htmlTextRange As HTMLDocument = Me.Document
                        If (htmlTextRange Is Nothing) Then
                            bDocumentSanity = False
                        ElseIf (htmlTextRange.all Is Nothing) Then
                            bDocumentSanity = False
                        ElseIf (htmlTextRange.all.length = 0) Then
                            bDocumentSanity = False
                        ElseIf (htmlTextRange.body Is Nothing) Then
                            bDocumentSanity = False
                        ElseIf (htmlTextRange.body.innerText Is Nothing) Then
                            bDocumentSanity = False
                        End If
                    End If
                Loop

            Finally
                ' The guard is cleared here whether the load and the wait returned normally
                ' or threw.
                bDisplayingDocumentRightNow = False
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Writes colours, font family and font sizes into the rules of the first style sheet,
    ''' matching each rule by exact selectorText. It returns early when there is no document, no
    ''' elements or no style sheet. Rules matched by an empty Case and rules not listed are left
    ''' unchanged.
    ''' </summary>
    Public Sub EstablishStyleSheetModels(ByVal bAssumeFirstTime As Boolean)
        Dim strBackColor As String
        Dim strForeColor As String
        Dim objNwsMemData As DC

        Dim htmlTextRange As HTMLDocument = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return
        End If
        If (htmlTextRange.all.length = 0) Then
            Return
        End If
        If (htmlTextRange.styleSheets Is Nothing) Then
            Return
        End If
        If (htmlTextRange.styleSheets.length = 0) Then
            Return
        End If
        Dim objStyleSheetsCollection As HTMLStyleSheetsCollection = htmlTextRange.styleSheets
        Dim sbIfBodyElement As IHTMLElement
        Dim objRules As HTMLStyleSheetRulesCollection
        Dim objStyleSheet As IHTMLStyleSheet
        Dim strFontName As String
        Dim intLargeFont As Single
        Dim intSmallerFont As Single
        Dim intSmallFont As Single
        Dim intMediumFont As Single
        Dim intRule As Integer
        Dim sm2 As FG
        Dim intRuleCount As Integer
        Dim intCutOffHeight As Integer
        Dim objSSC As IHTMLStyleSheetsCollection = objStyleSheetsCollection
        objStyleSheet = objSSC.item(0)
        objRules = objStyleSheet.rules

        sm2 = FG.A
        ' The item and cut-off height from VJ() and YJ() are used only when bAssumeFirstTime
        ' asks for a redisplay.
        objNwsMemData = sm2.VJ()
        intCutOffHeight = sm2.YJ()

        strFontName = cmcFontName.mcGetName(GF.GetTextFrameFontName())

        strForeColor = KG.GetHtmlColorText(KG.CODE_view_text_fontattr_Color())
        strBackColor = KG.GetHtmlColorText(KG.CODE_view_text_bg_Color())

        ' Sizes are written as the Single text followed by EM.C(17399). For example, 12
        ' becomes "12" & EM.C(17399).
        intLargeFont = GF.GetFontSizeForDevice(GF.DF.SeriesNumbers)
        intMediumFont = GF.GetFontSizeForDevice(GF.DF.TextFrame)
        intSmallFont = GF.GetFontSizeForDevice(GF.DF.PageNumbers)
        intSmallerFont = GF.GetFontSizeForDevice(GF.DF.hOffsets)

        'This is being set here for lack of a better place.
        sbIfBodyElement = htmlTextRange.body
        ' The body's inline colour is set as well, so the background changes even where no
        ' rule applies.
        If (sbIfBodyElement IsNot Nothing) Then
            sbIfBodyElement.style.backgroundColor = strBackColor
        End If

        intRuleCount = objRules.length - 1

        ' Select Case stops at the first label that matches. A selector caught by an empty
        ' Case therefore never reaches a later label.
        For intRule = 0 To intRuleCount
            Select Case objRules.item(intRule).selectorText
                Case EM.C(6468)
                    objRules.item(intRule).style.backgroundColor = strBackColor
                    objRules.item(intRule).style.fontFamily = strFontName
                Case EM.C(17358)
                    objRules.item(intRule).style.fontSize = intSmallerFont.ToString & EM.C(17399)
                Case EM.C(17404)
                Case EM.C(17447)
                    objRules.item(intRule).style.fontSize = intLargeFont.ToString & EM.C(17399)
                    objRules.item(intRule).style.color = strForeColor
                    objRules.item(intRule).style.backgroundColor = strBackColor
                Case EM.C(17466)
                Case EM.C(17513)
                Case EM.C(17562)
                    objRules.item(intRule).style.fontSize = intMediumFont.ToString & EM.C(17399)
                    objRules.item(intRule).style.color = strForeColor
                    objRules.item(intRule).style.backgroundColor = strBackColor
                Case EM.C(17583)
                    objRules.item(intRule).style.color = strForeColor
                    objRules.item(intRule).style.backgroundColor = strBackColor
                Case EM.C(17606)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                    objRules.item(intRule).style.color = strForeColor
                    objRules.item(intRule).style.backgroundColor = strBackColor
                Case EM.C(17625)
                Case EM.C(17672)
                Case EM.C(17701)
                Case EM.C(17738)
                Case EM.C(17769)
                Case EM.C(17806)
                    objRules.item(intRule).style.fontSize = intMediumFont.ToString & EM.C(17399)
                Case EM.C(17829)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(17850)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(17873)
                Case EM.C(17908)
                Case EM.C(17939)
                Case EM.C(17962)
                Case EM.C(18001)
                Case EM.C(18050)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(18075)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(18098)
                Case EM.C(18121)
                Case EM.C(18152)
                Case EM.C(18179)
                Case EM.C(18210)
                Case EM.C(18241)
                Case EM.C(18282)
                Case EM.C(18321)
                Case EM.C(18360)
                Case EM.C(18397)
                Case EM.C(18444)
                Case EM.C(18489)
                Case EM.C(18510)
                Case Else
            End Select
        Next

        ' DisplayDoc calls this method with False on its own first call. That nested call
        ' never calls DisplayDoc again, so the two cannot recurse.
        If bAssumeFirstTime Then
            Me.DisplayDoc(objNwsMemData, intCutOffHeight)
        End If
    End Sub

    ''' <summary>
    ''' Changes only the four font sizes, not colours or font family. When the flag is True, it
    ''' first redisplays the last item by its stored id and cut-off height, so the new sizes
    ''' apply to a freshly loaded page.
    ''' </summary>
    Public Sub EstablishStyleSheetModels2(ByVal bJournalSmallNotLarge As Boolean)
        Dim htmlTextRange As HTMLDocument
        Dim objRules As HTMLStyleSheetRulesCollection
        Dim objStyleSheet As IHTMLStyleSheet
        Dim intLargeFont As Single
        Dim intSmallerFont As Single
        Dim intSmallFont As Single
        Dim intMediumFont As Single
        Dim intRule As Integer
        Dim intRuleCount As Integer
        Dim NewsMemberData As DC
        Dim mc As FG

        If bJournalSmallNotLarge Then
            mc = FG.A
            ' PB is given the id saved by LoadNwsMemDocument, so this redisplays whatever item
            ' was shown last.
            NewsMemberData = mc.SE().PB(Me.m_strJustInjectedNodeCriterionId, True)
            Me.DisplayDoc(NewsMemberData, Me.m_intVisibleTreeNodeCriterionIdStructuralCounter)
        End If

        htmlTextRange = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return
        End If
        If (htmlTextRange.all.length = 0) Then
            Return
        End If
        If (htmlTextRange.styleSheets Is Nothing) Then
            Return
        End If
        If (htmlTextRange.styleSheets.length = 0) Then
            Return
        End If
        Dim objStyleSheetsCollection As HTMLStyleSheetsCollection = htmlTextRange.styleSheets
        Dim objSSC As IHTMLStyleSheetsCollection = objStyleSheetsCollection
        objStyleSheet = objSSC.item(0)
        objRules = objStyleSheet.rules

        intLargeFont = GF.GetFontSizeForDevice(GF.DF.SeriesNumbers)
        intMediumFont = GF.GetFontSizeForDevice(GF.DF.TextFrame)
        intSmallFont = GF.GetFontSizeForDevice(GF.DF.PageNumbers)
        intSmallerFont = GF.GetFontSizeForDevice(GF.DF.hOffsets)

        ' The selectors and sizes match EstablishStyleSheetModels. The colour writes are left
        ' out, and EM.C(17962) and EM.C(18001) fall to Case Else, which changes nothing.
        intRuleCount = objRules.length - 1
        For intRule = 0 To intRuleCount
            Select Case objRules.item(intRule).selectorText
                Case EM.C(6468)
                Case EM.C(17358)
                    objRules.item(intRule).style.fontSize = intSmallerFont.ToString & EM.C(17399)
                Case EM.C(17404)
                Case EM.C(17447)
                    objRules.item(intRule).style.fontSize = intLargeFont.ToString & EM.C(17399)
                Case EM.C(17466)
                Case EM.C(17513)
                Case EM.C(17562)
                    objRules.item(intRule).style.fontSize = intMediumFont.ToString & EM.C(17399)
                Case EM.C(17583)
                Case EM.C(17606)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(17625)
                Case EM.C(17672)
                Case EM.C(17701)
                Case EM.C(17738)
                Case EM.C(17769)
                Case EM.C(17806)
                    objRules.item(intRule).style.fontSize = intMediumFont.ToString & EM.C(17399)
                Case EM.C(17829)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(17850)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(17873)
                Case EM.C(17908)
                Case EM.C(17939)
                Case EM.C(18050)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(18075)
                    objRules.item(intRule).style.fontSize = intSmallFont.ToString & EM.C(17399)
                Case EM.C(18098)
                Case EM.C(18121)
                Case EM.C(18152)
                Case EM.C(18179)
                Case EM.C(18210)
                Case EM.C(18241)
                Case EM.C(18282)
                Case EM.C(18321)
                Case EM.C(18360)
                Case EM.C(18397)
                Case EM.C(18444)
                Case EM.C(18489)
                Case EM.C(18510)
                Case Else
            End Select
        Next

        ' The height is measured, the footer is sized from Parent.Height again, and the height
        ' is measured once more, so the final Height reflects the footer as adjusted.
        Me.SetParentContainerSize()
        ResetBasedOnDefaults()
        Me.SetParentContainerSize()
    End Sub

    ''' <summary>
    ''' Returns True as soon as one of four elements, checked in a fixed order, is present and
    ''' its inline display differs from EM.C(582). The second element also needs non-blank inner
    ''' text. These ids are among the display ids that ApplyTemplateSections sets. An element
    ''' whose inline display was never set has an empty value and counts as visible.
    ''' </summary>
    Public Function CursorIsOnCopyRight() As Boolean
        Dim htmlTextRange As HTMLDocument = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return False
        End If
        If (htmlTextRange.all.length = 0) Then
            Return False
        End If

        Dim objHtmlElement4_1 As IHTMLElement = htmlTextRange.all.item(EM.C(14949), 0)
        If (objHtmlElement4_1 IsNot Nothing) Then
            Dim bVisibleCopyRight As Boolean = Not (objHtmlElement4_1.style.display.ToLower = EM.C(582))
            If (bVisibleCopyRight) Then
                Return True
            End If
        End If

        Dim objHtmlElement4_2 As IHTMLElement = htmlTextRange.all.item(EM.C(14995), 0)
        If (objHtmlElement4_2 IsNot Nothing) Then
            Dim bVisibleMediaid As Boolean = Not (objHtmlElement4_2.style.display.ToLower = EM.C(582))
            If (bVisibleMediaid) Then
                If (objHtmlElement4_2.innerText Is Nothing) Then
                Else
                    Dim bVisibleMediaidNotEmpty As Boolean = objHtmlElement4_2.innerText.Trim.Length > 0
                    If (bVisibleMediaidNotEmpty) Then
                        Return True
                    End If
                End If
            End If
        End If

        Dim objHtmlElement4_4 As IHTMLElement = htmlTextRange.all.item(EM.C(14930), 0)
        If (objHtmlElement4_4 IsNot Nothing) Then
            Dim bVisibleAuthor As Boolean = Not (objHtmlElement4_4.style.display.ToLower = EM.C(582))
            If (bVisibleAuthor) Then
                Return True
            End If
        End If

        Dim objHtmlElement4_5 As IHTMLElement = htmlTextRange.all.item(EM.C(14834), 0)
        If (objHtmlElement4_5 IsNot Nothing) Then
            Dim bVisibleHeader As Boolean = Not (objHtmlElement4_5.style.display.ToLower = EM.C(582))
            If (bVisibleHeader) Then
                Return True
            End If
        End If

        Return False
    End Function


    ''' <summary>
    ''' Looks the last item up again by its stored id and sizes the element EM.C(18529) with the
    ''' same container-height formula as the load routines. The stored id must resolve to an
    ''' item, because OB() is called on the result. The footer offset applies only for kinds I,
    ''' J and M when UJ() gives a setting whose M is True. For example, a parent 600 high with
    ''' the footer gives 472 and the suffix EM.C(6500).
    ''' </summary>
    Private Sub ResetBasedOnDefaults()
        Dim NewsMemberData As DC

        Dim htmlTextRange As HTMLDocument = Me.Document
        If (htmlTextRange Is Nothing) Then
            Return
        End If
        If (htmlTextRange.all Is Nothing) Then
            Return
        End If

        Dim divFooter As IHTMLElement
        Dim intContainerHeight As Integer
        Dim bIsFooter As Boolean
        Dim mc2 As FG = FG.A
        NewsMemberData = mc2.SE().PB(Me.m_strJustInjectedNodeCriterionId, True)
        bIsFooter = False
        Dim strDiv As String

        Select Case NewsMemberData.OB()
            Case DC.f.C
                bIsFooter = False
            Case DC.f.I, DC.f.J, DC.f.M
                Dim eeCur As GF = mc2.UJ()
                If (eeCur Is Nothing) Then
                    bIsFooter = False
                Else
                    bIsFooter = eeCur.ShowPagePath
                End If
        End Select

        strDiv = EM.C(18529)
        divFooter = htmlTextRange.all.item(strDiv, 0)

        intContainerHeight = Parent.Height - m_intCutOffWidth
        If (bIsFooter) Then
            intContainerHeight = intContainerHeight - m_intCutOffHeight
        End If
        If (divFooter IsNot Nothing) Then
            divFooter.style.height = intContainerHeight.ToString & EM.C(6500)
        End If

    End Sub

    ''' <summary>
    ''' If the heads HTML contains strHr, it is left as it is. Otherwise it is replaced with
    ''' objWf.N built from the heads HTML, the holder's HTML and the item HTML. Heads with
    ''' Nothing as inner HTML are not touched.
    ''' </summary>
    Private Sub RCTraditional(ByVal objHeads As IHTMLElement, ByVal objHeadsHolder As IHTMLElement, ByVal strItemHtml As String)
        Dim strHeadsValue As String = objHeads.innerHTML
        If (strHeadsValue Is Nothing) Then
        Else
            Dim intHrPosition As Integer = strHeadsValue.IndexOf(strHr)
            If (intHrPosition > -1) Then
                'This is the "normal" scheme.
            Else
                'This is the traditional scheme.
                Dim objWf As WF
                Dim mcApp As FG = FG.A
                objWf = mcApp.SE()
                Dim strEmbedChain As String = objHeadsHolder.innerHTML
                objHeads.innerHTML = objWf.N(strHeadsValue, strEmbedChain, strItemHtml)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches for strFind only from a range set to objHeads' text. Each match gets the two
    ''' execCommand calls with the KG.GetHtmlColorText values.
    ''' </summary>
    Private Sub CommonTagReplace(ByVal strFind As String, ByVal bodyTextRange As IHTMLBodyElement, ByVal objHeads As IHTMLElement)
        Dim objTextRange As IHTMLTxtRange
        Dim strStrong As String
        Dim strBold As String = KG.GetHtmlColorText(KG.LINK_COLOR())
        strStrong = KG.GetHtmlColorText(KG.MIDLINE_Color())
        Dim objBoundRange As IHTMLTxtRange = bodyTextRange.createTextRange
        objBoundRange.moveToElementText(objHeads)
        objTextRange = bodyTextRange.createTextRange
        objTextRange.moveToElementText(objHeads)
        Do Until objTextRange.findText(strFind) = False OrElse Not objBoundRange.inRange(objTextRange)
            Dim bBoldDone As Boolean = objTextRange.execCommand(EM.C(18552), False, strBold)
            Dim bStrongDone As Boolean = objTextRange.execCommand(EM.C(18571), False, strStrong)
            ' Collapsing to the end of the match moves the range past it. Each findText call
            ' then starts after the previous hit, so the loop moves forward instead of finding
            ' the same text again.
            objTextRange.collapse(False)
        Loop

    End Sub

    Private Sub RCEntry(ByVal NewsMemberData As DC)
        Dim bOr As Boolean
        Dim bNormalHeads As Boolean
        Dim bNormalHeadsEnabled As Boolean
        Dim bCommonTag As Boolean
        Dim bCommonTagEnabled As Boolean
        Dim bCommonTagReady As Boolean

        Dim mc As FG = FG.A
        Dim eeCur As GF = mc.UJ()
        Dim CmcLibFilter As String = ZF.C
        bCommonTagEnabled = mc.VE() = DatasetItem.ParentKind.Info
        bCommonTagReady = CmcLibFilter.Trim.Length > 0
        bCommonTag = bCommonTagEnabled And bCommonTagReady
        bNormalHeads = False
        bNormalHeadsEnabled = False

        If (eeCur Is Nothing) Then
            bNormalHeadsEnabled = False
        Else
            bNormalHeadsEnabled = eeCur.ShowPageDimensions
        End If

        If (bNormalHeadsEnabled) Then
            Select Case NewsMemberData.OB()
                Case DC.f.C
                    bNormalHeads = False
                Case DC.f.I
                    bNormalHeads = False
                Case DC.f.J
                    bNormalHeads = False
                Case DC.f.M
                    Dim nkMem As DC.g
                    nkMem = NewsMemberData.PB()

                    If (nkMem = DC.g.A) Then
                        bNormalHeads = True
                    ElseIf (nkMem = DC.g.D) Then
                        bNormalHeads = False
                    ElseIf (nkMem = DC.g.E) Then
                        bNormalHeads = False
                    ElseIf (nkMem = DC.g.I) Then
                        bNormalHeads = True
                    ElseIf (nkMem = DC.g.J) Then
                        bNormalHeads = True
                    End If
            End Select
        End If

        ' Clearing bNormalHeads here keeps the heads from being rebuilt after, or instead of,
        ' being highlighted.
        If (bCommonTag) Then
            bNormalHeads = False
        End If

        bOr = bCommonTag Or bNormalHeads
        If (bOr) Then
            ' This wait loops until ReadyState equals EM.C(17341), or gives up after 1,000,000 passes
            ' and goes on with the page as it stands.
            Dim iLoopCounter As Integer = 0
            While Me.ReadyState <> EM.C(17341) And iLoopCounter < 1000000
                If (m_bInterceptPopup) Then
                Else
                    Application.DoEvents()
                End If
                iLoopCounter += 1
            End While

            ' If any looked-up element is missing, the calls below throw. That exception, and
            ' any other, is caught and shown, and is not passed on.
            Try

                Dim objHtmlDocument As HTMLDocument = Me.Document
                Dim sbcBody As IHTMLBodyElement = objHtmlDocument.body
                Dim sbcHeads As IHTMLElement = objHtmlDocument.all.item(EM.C(15917), 0)
                Dim sbcHeadsHolder As IHTMLElement = objHtmlDocument.all.item(EM.C(15938), 0)
                Dim sbcHeader As IHTMLElement = objHtmlDocument.all.item(EM.C(15894), 0)

                If bCommonTag Then
                    ' The filter text is highlighted in both the heads element and the header
                    ' element.
                    CommonTagReplace(CmcLibFilter, sbcBody, sbcHeads)
                    CommonTagReplace(CmcLibFilter, sbcBody, sbcHeader)
                End If

                If bNormalHeads Then
                    Dim objWf As WF
                    Dim strItemHtml As String
                    objWf = mc.SE()
                    ' The item HTML comes from objWf.IB with False and goes to RCTraditional
                    ' together with the heads and holder elements.
                    strItemHtml = objWf.IB(NewsMemberData, False)
                    RCTraditional(sbcHeads, sbcHeadsHolder, strItemHtml)
                End If

            Catch ex As Exception
                Dim strMessage As String
                Dim strCaption As String = EM.C(6409)
                strMessage = EM.C(18590) & ex.ToString
                Dim drPrompt As DialogResult = MessageBox.Show(strMessage, strCaption)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns the body's scrollHeight through IHTMLElement2, which is the full content height
    ''' including any part scrolled out of view. It needs a loaded document with a body.
    ''' </summary>
    Private Function IRtotalSpatialX() As Integer

        Dim htmlTextRange As HTMLDocument

        htmlTextRange = Document
        Dim ERnakedTextRange As IHTMLElement2 = htmlTextRange.body
        IRtotalSpatialX = ERnakedTextRange.scrollHeight

    End Function

    ''' <summary>
    ''' Every branch, Case Else included, sets Cancel. As a result, every shortcut reported
    ''' through BeforeShortcut is blocked, not just the keys listed.
    ''' </summary>
    Private Sub XAssimilation(ByVal sender As onlyconnect.HtmlEditor, ByVal e As onlyconnect.BeforeShortcutEventArgs) Handles MyBase.BeforeShortcut
        Select Case e.Key
            Case System.Windows.Forms.Keys.A
                e.Cancel = True
            Case System.Windows.Forms.Keys.C
                e.Cancel = True
            Case System.Windows.Forms.Keys.P
                e.Cancel = True
            Case System.Windows.Forms.Keys.F
                e.Cancel = True
            Case Else
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing while m_bInterceptPopup is set. Only events of type EM.C(7020) can reach
    ''' code that acts outside this method: class EM.C(18695) on id EM.C(15776) or EM.C(15801)
    ''' calls QH with True or False, and class EM.C(18718) raises AttachmentSelected.
    ''' </summary>
    Private Sub XOver(ByVal sender As Object, ByVal e As onlyconnect.HtmlEventArgs) Handles MyBase.HtmlEvent
        'We aren't explicityly stopping an event at this time, but we are merely showing the capabilities here.

        Dim objEvent As IHTMLEventObj

        objEvent = e.Event

        If (m_bInterceptPopup) Then
            Return
        End If

        Select Case objEvent.type
            Case EM.C(6940)
            Case EM.C(6955)
            Case EM.C(6972)
            Case EM.C(7020)
                Dim strAction As String = ""
                Dim strId As String = objEvent.srcElement.id
                Dim strClass As String = objEvent.srcElement.className
                Dim strTagName As String = objEvent.srcElement.tagName
                Dim strOuterHtml As String = objEvent.srcElement.outerHTML
                If (strClass = EM.C(18615)) Then
                    strAction = strAction & EM.C(18652) & strOuterHtml
                ElseIf (strClass = EM.C(18695)) Then
                    Dim mc2 As FG = FG.A
                    If (strId = EM.C(15776)) Then
                        mc2.QH(True)
                    ElseIf (strId = EM.C(15801)) Then
                        mc2.QH(False)
                    End If
                ElseIf (strClass = EM.C(18718)) Then
                    strAction = strAction & EM.C(18755)
                    RaiseEvent AttachmentSelected()
                Else
                    Dim intOuterHtmlTotalLength As Integer
                    ' Outer HTML longer than 20 characters is cut down to its first 10 and
                    ' last 10 characters with EM.C(18798) between them. For example, a
                    ' 50-character string keeps characters 0 to 9 and 40 to 49.
                    If (strOuterHtml.Length > 20) Then
                        intOuterHtmlTotalLength = strOuterHtml.Length
                        strOuterHtml = strOuterHtml.Substring(0, 10) & EM.C(18798) & strOuterHtml.Substring(intOuterHtmlTotalLength - 10)
                    End If
                    strAction = strAction & EM.C(9740) & strTagName & EM.C(7088) & strId & EM.C(7088) & strClass & EM.C(7088) & strOuterHtml
                End If
            Case EM.C(6989)
                Dim strFullHtml As String
                strFullHtml = ""
                Dim html As IHTMLTxtRange = Me.Document.selection.createRange
                strFullHtml = strFullHtml & EM.C(18817) & html.htmlText & EM.C(18817)
                strFullHtml = strFullHtml & EM.C(18824) & Me.Document.selection.type
        End Select
    End Sub


    Private Sub GoAbroad(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
        End If
    End Sub

    Private Sub DsSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniSelection.Click
        Dim strMessage As String
        Dim currentSelection As IHTMLTxtRange
        currentSelection = Me.Document.selection.createRange
        strMessage = ""
        strMessage = strMessage & EM.C(18853) & currentSelection.text & EM.C(18817)
        strMessage = strMessage & EM.C(9740)
        strMessage = strMessage & EM.C(18853) & currentSelection.htmlText & EM.C(18817)
        If currentSelection.text = "" Then
            strMessage = EM.C(18862)
        End If
        ' The command EM.C(18885) runs on the document whatever the selection holds, even when
        ' the selection is empty.
        Dim b As Boolean = Me.Document.execCommand(EM.C(18885), False, Nothing)
    End Sub


    ''' <summary>
    ''' Here we can rid memory of objects or hook and event or anything else we like.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DestroyContext()
        'Remove the items in the context menu.
        myCtrlContextMenu.MenuItems.Clear()

        'Finally set the document to nothing to release the lock.
        m_xmlDocument = Nothing
        ' Runs only from Dispose with disposing True, before the components are disposed. It
        ' empties the context menu and drops the compiled template.
        m_objTransform = Nothing

    End Sub

    ''' <summary>
    ''' The public entry point for showing an item. Loading and waiting come first. The style
    ''' rules are set once, on this instance's first call. Highlighting or rebuilding the heads
    ''' comes next, and the height is measured last so it includes every change made before it.
    ''' </summary>
    Public Sub DisplayDoc(ByVal objNwsMemData As DC, ByVal intCutOffHeight As Integer)
        LoadNwsMemDocument(objNwsMemData, intCutOffHeight)

        ' Static, so kept per instance. EstablishStyleSheetModels runs only on the first
        ' DisplayDoc call, and later calls keep the rules already written unless a caller
        ' restyles them.
        Static bStyleSheetModelCurrent As Boolean = True
        If (bStyleSheetModelCurrent) Then
            bStyleSheetModelCurrent = False
            Me.EstablishStyleSheetModels(False)
        End If

        Me.RCEntry(objNwsMemData)

        Me.SetParentContainerSize()

    End Sub


    ''' <summary>
    ''' Despite its name, this sets the control's own Height to the body's scroll height. The
    ''' control therefore grows or shrinks to the whole content after every display or restyle.
    ''' </summary>
    Private Sub SetParentContainerSize()

        'The height of the body is required in order for this control to be large enough to fit it.
        Me.Height = IRtotalSpatialX()

    End Sub


End Class
