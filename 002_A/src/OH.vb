Imports System.Text
Imports System.Xml

''' <summary>
''' This class defines constant values.
''' </summary>
Public Class OH

    ''' <summary>
    ''' Selector for YH: each of the five members picks the key that YH places in the fourth
    ''' slot of the string it builds.
    ''' </summary>
    Public Enum LH
        A
        C
        D
        E
        I
    End Enum

    ''' <summary>
    ''' Result type of KI. Its members correspond in order to the five strings in JG, so MH.A
    ''' matches EG and MH.I matches IG.
    ''' </summary>
    Public Enum MH
        A
        C
        D
        E
        I
    End Enum

    ''' <summary>
    ''' Result type of LI. NH.C is chosen only when the attribute text equals LG exactly.
    ''' </summary>
    Public Enum NH
        A
        C
    End Enum

    ''' <summary>
    ''' Shared string keys, each set from EM.C with a fixed number. Several fields use the same
    ''' number and so hold equal strings: BC and ME, DF and EG, NF and DG, TD and QG, KD and YG,
    ''' OB and HH. Shared fields are initialised in the order they are written, which matters
    ''' for the composite fields further down.
    ''' </summary>
    Public Shared A As String = EM.C(54672)
    Public Shared C As String = EM.C(68639)
    Public Shared D As String = EM.C(68654)
    Public Shared E As String = EM.C(68667)
    Public Shared [I] As String = EM.C(68686)
    Public Shared J As String = EM.C(68707)
    Public Shared M As String = EM.C(68732)
    Public Shared N As String = EM.C(68741)
    Public Shared O As String = EM.C(68758)
    Public Shared S As String = EM.C(68777)
    Public Shared U As String = EM.C(68792)
    Public Shared V As String = EM.C(68813)
    Public Shared W As String = EM.C(68828)
    Public Shared Y As String = EM.C(68851)
    Public Shared Z As String = EM.C(68872)
    Public Shared AB As String = EM.C(68901)
    Public Shared BB As String = EM.C(68924)
    Public Shared CB As String = EM.C(68945)
    Public Shared DB As String = EM.C(68962)
    Public Shared EB As String = EM.C(68979)
    Public Shared FB As String = EM.C(68996)
    Public Shared GB As String = EM.C(69011)
    Public Shared HB As String = EM.C(69032)
    Public Shared IB As String = EM.C(69047)
    Public Shared JB As String = EM.C(69070)
    Public Shared KB As String = EM.C(69081)
    Public Shared LB As String = EM.C(69100)
    Public Shared MB As String = EM.C(69125)
    Public Shared NB As String = EM.C(69148)
    Public Shared OB As String = EM.C(69175)
    Public Shared PB As String = EM.C(69184)
    Public Shared QB As String = EM.C(69191)
    Public Shared RB As String = EM.C(69198)
    Public Shared SB As String = EM.C(69205)
    Public Shared TB As String = EM.C(69226)
    Public Shared UB As String = EM.C(69245)
    Public Shared VB As String = EM.C(69268)
    Public Shared WB As String = EM.C(69287)
    Public Shared XB As String = EM.C(69310)
    Public Shared YB As String = EM.C(69329)
    Public Shared ZB As String = EM.C(69348)
    Public Shared AC As String = EM.C(69365)
    Public Shared BC As String = EM.C(69388)
    Public Shared CC As String = EM.C(69397)
    Public Shared DC As String = EM.C(69406)
    Public Shared EC As String = EM.C(69411)
    Public Shared FC As String = EM.C(69422)
    Public Shared GC As String = EM.C(69437)
    Public Shared HC As String = EM.C(69448)
    Public Shared IC As String = EM.C(69471)
    Public Shared JC As String = EM.C(69480)
    Public Shared KC As String = EM.C(69509)
    Public Shared LC As String = EM.C(69522)
    Public Shared MC As String = EM.C(69543)
    Public Shared NC As String = EM.C(69552)
    Public Shared OC As String = EM.C(69565)
    Public Shared PC As String = EM.C(69580)
    Public Shared QC As String = EM.C(69601)
    Public Shared RC As String = EM.C(69624)
    Public Shared SC As String = EM.C(69647)
    Public Shared TC As String = EM.C(69662)
    Public Shared UC As String = EM.C(69679)
    Public Shared VC As String = EM.C(69710)
    Public Shared WC As String = EM.C(69719)
    Public Shared XC As String = EM.C(35149)
    Public Shared YC As String = EM.C(69730)
    Public Shared ZC As String = EM.C(69763)
    Public Shared AD As String = EM.C(69796)
    Public Shared BD As String = EM.C(69839)
    Public Shared CD As String = EM.C(69876)
    Public Shared DD As String = EM.C(69913)
    Public Shared ED As String = EM.C(69932)
    Public Shared FD As String = EM.C(69949)
    Public Shared GD As String = EM.C(69958)
    Public Shared HD As String = EM.C(69969)
    Public Shared JD As String = EM.C(69988)
    Public Shared KD As String = EM.C(69995)
    Public Shared LD As String = EM.C(70010)
    Public Shared MD As String = EM.C(24169)
    Public Shared ND As String = EM.C(23980)
    Public Shared OD As String = EM.C(70027)
    Public Shared PD As String = EM.C(70044)
    Public Shared QD As String = EM.C(70069)
    Public Shared RD As String = EM.C(70078)
    Public Shared SD As String = EM.C(70107)
    Public Shared TD As String = EM.C(19883)
    Public Shared UD As String = EM.C(70140)
    Public Shared VD As String = EM.C(70149)
    Public Shared WD As String = EM.C(20137)
    Public Shared XD As String = EM.C(20146)
    Public Shared YD As String = EM.C(70156)
    Public Shared ZD As String = EM.C(20272)
    Public Shared AE As String = EM.C(20283)
    Public Shared BE As String = EM.C(20294)
    Public Shared CE As String = EM.C(20305)
    Public Shared DE As String = EM.C(70165)
    Public Shared EE As String = EM.C(70182)
    Public Shared FE As String = EM.C(20363)
    Public Shared GE As String = EM.C(20384)
    Public Shared HE As String = EM.C(20407)
    Public Shared IE As String = EM.C(20430)
    Public Shared JE As String = EM.C(20453)
    Public Shared KE As String = EM.C(70195)
    Public Shared LE As String = EM.C(70206)
    Public Shared [ME] As String = EM.C(69388)
    Public Shared NE As String = EM.C(70217)
    Public Shared OE As String = EM.C(70226)
    Public Shared PE As String = EM.C(70241)
    Public Shared QE As String = EM.C(70248)
    Public Shared RE As String = EM.C(7020)
    Public Shared SE As String = EM.C(70257)
    Public Shared TE As String = EM.C(70274)
    Public Shared UE As String = EM.C(70293)
    Public Shared VE As String = EM.C(70306)
    Public Shared WE As String = EM.C(70315)
    Public Shared XE As String = EM.C(70326)
    Public Shared YE As String = EM.C(70339)
    Public Shared ZE As String = EM.C(70358)
    Public Shared AF As String = EM.C(70373)
    Public Shared BF As String = EM.C(70378)
    Public Shared CF As String = EM.C(70389)
    Public Shared DF As String = EM.C(65910)
    Public Shared EF As String = EM.C(70402)
    Public Shared FF As String = EM.C(70419)
    Public Shared GF As String = EM.C(70440)
    Public Shared HF As String = EM.C(19684)
    Public Shared [IF] As String = EM.C(70453)
    Public Shared JF As String = EM.C(19749)
    Public Shared KF As String = EM.C(70472)
    Public Shared LF As String = EM.C(70485)
    Public Shared MF As String = EM.C(70502)
    Public Shared NF As String = EM.C(15485)
    Public Shared [OF] As String = EM.C(70521)
    Public Shared PF As String = EM.C(70532)
    Public Shared QF As String = EM.C(70541)
    Public Shared RF As String = EM.C(70554)
    Public Shared SF As String = EM.C(70569)
    Public Shared TF As String = EM.C(70582)
    Public Shared UF As String = EM.C(70599)
    Public Shared VF As String = EM.C(70614)
    Public Shared WF As String = EM.C(70629)
    Public Shared XF As String = EM.C(70646)
    Public Shared YF As String = EM.C(70659)
    Public Shared ZF As String = EM.C(70668)
    Public Shared AG As String = EM.C(70677)
    Public Shared BG As String = EM.C(70686)
    Public Shared CG As String = EM.C(70697)
    Public Shared DG As String = EM.C(15485)
    Public Shared EG As String = EM.C(65910)
    Public Shared FG As String = EM.C(65919)
    Public Shared GG As String = EM.C(65930)
    Public Shared HG As String = EM.C(70708)
    Public Shared IG As String = EM.C(65959)
    ''' <summary>
    ''' Built from EG to IG when the class initialises, so it must stay below those five fields;
    ''' moved above them, its entries would be Nothing. Its order matches MH and the comparisons
    ''' in KI.
    ''' </summary>
    Public Shared JG As String() = {EG, FG, GG, HG, IG}
    Public Shared KG As String = EM.C(70751)
    Public Shared LG As String = EM.C(70766)
    Public Shared MG As String = EM.C(70789)
    Public Shared NG As String = EM.C(70810)
    Public Shared OG As String = EM.C(70821)
    Public Shared PG As String = EM.C(70832)
    Public Shared QG As String = EM.C(19883)
    Public Shared RG As String = EM.C(70853)
    Public Shared SG As String = EM.C(70876)
    Public Shared TG As String = EM.C(70887)
    Public Shared UG As String = EM.C(70902)
    Public Shared VG As String = EM.C(16918)
    Public Shared WG As String = EM.C(70919)
    Public Shared XG As String = EM.C(70942)
    Public Shared YG As String = EM.C(69995)
    Public Shared ZG As String = EM.C(66067)
    Public Shared AH As String = EM.C(70957)
    Public Shared BH As String = EM.C(70974)
    Public Shared CH As String = EM.C(70989)
    Public Shared DH As String = EM.C(70998)
    Public Shared EH As String = EM.C(71007)
    Public Shared FH As String = EM.C(71034)
    Public Shared GH As String = EM.C(71041)
    Public Shared HH As String = EM.C(69184)
    Public Shared IH As String = EM.C(71052)
    Public Shared JH As String = EM.C(71071)
    Public Shared KH As String = EM.C(71090)
    Public Shared bw As String = EM.C(71113)
    Public Shared bx As String = EM.C(71136)
    Public Shared bz As String = EM.C(71153)
    Public Shared ca As String = EM.C(71170)
    Public Shared PH As String = EM.C(53335)
    Public Shared QH As String = EM.C(53346)
    Public Shared RH As String = EM.C(13488)
    Public Shared SH As String = EM.C(71187)
    ''' <summary>
    ''' Built by placing the value of Y between two fixed EM.C pieces, so Y must be declared
    ''' above it.
    ''' </summary>
    Public Shared TH As String = EM.C(71200) & Y & EM.C(71221)
    ''' <summary>
    ''' Common prefix of VH, WH and XH. It is declared before them so it already holds its value
    ''' when their initialisers run; moved below, they would be built from Nothing and hold only
    ''' their second part.
    ''' </summary>
    Private Shared KeyPrefix As String = EM.C(71228)
    ''' <summary>
    ''' VH, WH and XH join KeyPrefix with BC, OF and OE in turn; WH is the key YH places after
    ''' XB.
    ''' </summary>
    Public Shared VH As String = KeyPrefix & BC
    Public Shared WH As String = KeyPrefix & [OF]
    Public Shared XH As String = KeyPrefix & OE

    ''' <summary>
    ''' Every branch builds the same shape: XB, EM.C(9600), WH, EM.C(65868), a key chosen by
    ''' kind, then EM.C(15480). For example, LH.D yields XB &amp; EM.C(9600) &amp; WH &amp;
    ''' EM.C(65868) &amp; SE &amp; EM.C(15480); only the fourth piece changes between members.
    ''' </summary>
    Public Shared Function YH(ByVal kind As LH) As String
        Select Case kind
            Case LH.A
                Return XB & EM.C(9600) & WH & EM.C(65868) & QE & EM.C(15480)
            Case LH.C
                Return XB & EM.C(9600) & WH & EM.C(65868) & RE & EM.C(15480)
            Case LH.D
                Return XB & EM.C(9600) & WH & EM.C(65868) & SE & EM.C(15480)
            Case LH.E
                Return XB & EM.C(9600) & WH & EM.C(65868) & TE & EM.C(15480)
            Case LH.I
                Return XB & EM.C(9600) & WH & EM.C(65868) & UE & EM.C(15480)
            ' An LH variable can hold an integer outside the five named members, and such a
            ' value returns XB with nothing appended.
            Case Else
                Return XB
        End Select
    End Function

    ''' <summary>
    ''' Reads the text of the first node that xpath selects under node and passes the result
    ''' through JJ, so entity sequences in content come back decoded. A missing node, or one
    ''' whose text is only whitespace, yields defaultValue. That default is also passed through
    ''' JJ, so it must not be Nothing, because JJ reads its Length first.
    ''' </summary>
    Public Shared Function ZH(ByVal node As XmlNode, ByVal xpath As String, ByVal defaultValue As String) As String
        Dim result As String
        result = defaultValue
        Dim found As XmlNode
        found = node.SelectSingleNode(xpath)
        If found IsNot Nothing Then
            ' Whitespace-only text counts as absent, so a node holding only spaces or line
            ' breaks gives the default. Non-blank text is returned untrimmed.
            If found.InnerText.Trim.Length = 0 Then
                result = defaultValue
            Else
                result = found.InnerText
            End If
        End If
        result = JJ(result)
        Return result
    End Function

    ''' <summary>
    ''' Returns the raw InnerText of the node selected by N, or EM.C(747) when there is none.
    ''' Unlike ZH, the text is not checked for blanks and is not passed through JJ.
    ''' </summary>
    Public Shared Function AI(ByVal node As XmlNode) As String
        Dim result As String
        Dim found As XmlNode
        found = node.SelectSingleNode(N)
        result = EM.C(747)
        If found IsNot Nothing Then
            result = found.InnerText
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same as AI, but reads the node selected by HB.
    ''' </summary>
    Public Shared Function BI(ByVal node As XmlNode) As String
        Dim result As String
        Dim found As XmlNode
        found = node.SelectSingleNode(HB)
        result = EM.C(747)
        If found IsNot Nothing Then
            result = found.InnerText
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reports only whether the attribute exists, so an attribute present with an empty value
    ''' still gives True.
    ''' </summary>
    Public Shared Function CI(ByVal attributes As XmlAttributeCollection, ByVal name As String) As Boolean
        Return attributes.GetNamedItem(name) IsNot Nothing
    End Function

    ''' <summary>
    ''' Reads an integer attribute. When the value ends with EM.C(6500), its last two characters
    ''' are cut off before the numeric test. Text that IsNumeric rejects gives defaultValue.
    ''' Accepted text goes through CInt, which rounds fractions to the nearest even integer (2.5
    ''' becomes 2, 3.5 becomes 4) and throws OverflowException outside the Integer range.
    ''' </summary>
    Public Shared Function DI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer, attribute As XmlNode, text As String
        result = defaultValue
        attribute = attributes.GetNamedItem(name)
        If attribute IsNot Nothing Then
            text = attribute.Value
            If text.EndsWith(EM.C(6500)) Then
                text = text.Substring(0, text.Length - 2)
            End If
            If IsNumeric(text) Then
                result = CInt(text)
            Else
                result = defaultValue
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' When the attribute exists, the result depends only on whether its value starts with
    ''' EM.C(65873) or EM.C(43890). defaultValue is used only for a missing attribute, so a
    ''' present attribute with any other value gives False even when the default is True.
    ''' </summary>
    Public Shared Function EI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As Boolean) As Boolean
        Dim result As Boolean, attribute As XmlNode
        result = defaultValue
        attribute = attributes.GetNamedItem(name)
        If attribute IsNot Nothing Then
            result = attribute.Value.StartsWith(EM.C(65873)) Or attribute.Value.StartsWith(EM.C(43890))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Central attribute reader used by most helpers below. The value comes back as the XML
    ''' parser left it; JJ is applied only when decode is True, and never to defaultValue.
    ''' attributes must not be Nothing, because GetNamedItem is called on it directly.
    ''' </summary>
    Public Shared Function FI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As String, Optional ByVal decode As Boolean = False) As String
        Dim result As String, attribute As XmlNode
        result = defaultValue
        attribute = attributes.GetNamedItem(name)
        If attribute IsNot Nothing Then
            result = attribute.Value
            If decode = True Then
                result = JJ(result)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds an XPath from EM.C(65876), name and EM.C(15480), takes the first match under node
    ''' and returns that node's GH attribute. defaultValue is returned both when nothing matches
    ''' and when the matched node has no GH.
    ''' </summary>
    Public Shared Function GI(ByVal node As XmlNode, ByVal name As String, ByVal defaultValue As String) As String
        Dim result As String, found As XmlNode
        result = defaultValue
        found = node.SelectSingleNode(EM.C(65876) & name & EM.C(15480))
        If found IsNot Nothing Then
            result = FI(found.Attributes, GH, defaultValue)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the DC attribute of node, which GetLocalFilePath, HJ and IJ use as the node's
    ''' identifier. Unlike UJ, it checks node.Attributes for Nothing, so a text node or a
    ''' document gives EM.C(747) instead of failing.
    ''' </summary>
    Public Shared Function HI(ByVal node As XmlNode) As String
        Dim attributes As XmlAttributeCollection, key As String, empty As String, result As String
        attributes = node.Attributes
        key = DC
        empty = EM.C(747)
        result = empty
        If attributes IsNot Nothing Then
            Dim attribute As XmlNode
            attribute = attributes.GetNamedItem(key)
            If attribute IsNot Nothing Then
                result = attribute.Value
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the BC attribute. When that is missing or blank, a value is derived from the TD
    ''' attribute after it is trimmed and lower-cased: one ending gives ND, another gives OD,
    ''' and three others all give MD. If no ending matches, the blank BC value is returned as it
    ''' was read.
    ''' </summary>
    Public Shared Function II(ByVal attributes As XmlAttributeCollection) As String
        Dim key As String, result As String
        key = BC
        result = FI(attributes, key, EM.C(747))
        If result.Trim.Length = 0 Then
            Dim typeName As String
            typeName = FI(attributes, TD, EM.C(747))
            typeName = typeName.Trim.ToLower
            ' The endings are tested in this order and the first match wins, so if one suffix
            ' were also the tail of another, the earlier test would decide.
            If typeName.EndsWith(EM.C(12553)) Then
                result = ND
            ElseIf typeName.EndsWith(EM.C(44132)) Then
                result = OD
            ElseIf typeName.EndsWith(EM.C(65901)) Then
                result = MD
            ElseIf typeName.EndsWith(EM.C(46031)) Then
                result = MD
            ElseIf typeName.EndsWith(EM.C(45965)) Then
                result = MD
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Accepts the attribute only when its lower-cased value appears in the fixed list, which
    ''' uses the same EM.C numbers as RH, EG, FG, GG and IG but not HG. The original spelling is
    ''' returned, so its case is kept. Any other value, or a missing attribute, gives
    ''' defaultValue.
    ''' </summary>
    Public Shared Function JI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As String) As String
        Dim allowed As String(), result As String, attribute As XmlNode, value As String
        allowed = {EM.C(13488), EM.C(65910), EM.C(65919), EM.C(65930), EM.C(65959)}
        result = defaultValue
        attribute = attributes.GetNamedItem(name)
        If attribute IsNot Nothing Then
            value = attribute.Value
            If Array.IndexOf(allowed, value.ToLower) > -1 Then
                result = value
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the attribute through FI, lower-cases and trims it, and compares it in turn with
    ''' EG, FG, GG, HG and IG. For example, an attribute holding the GG text in upper case with
    ''' spaces around it yields MH.D. A missing attribute reads as EM.C(747) and yields
    ''' defaultValue unless that string equals one of the five.
    ''' </summary>
    Public Shared Function KI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As MH) As MH
        Dim result As MH, text As String, key As String
        result = defaultValue
        text = FI(attributes, name, EM.C(747))
        key = text.ToLower.Trim
        If key = EG Then
            result = MH.A
        ElseIf key = FG Then
            result = MH.C
        ElseIf key = GG Then
            result = MH.D
        ElseIf key = HG Then
            result = MH.E
        ElseIf key = IG Then
            result = MH.I
        Else
            result = defaultValue
        End If
        Return result
    End Function

    ''' <summary>
    ''' Compares the attribute text exactly, with no trimming or case change, unlike KI. Text
    ''' that differs from LG only in case or in surrounding spaces does not select NH.C.
    ''' </summary>
    Public Shared Function LI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As NH) As NH
        Dim result As NH, text As String, key As String
        result = defaultValue
        text = FI(attributes, name, EM.C(747))
        key = text
        If key = LG Then
            result = NH.C
        ElseIf key = MG Then
            result = NH.A
        Else
            result = defaultValue
        End If
        Return result
    End Function

    ''' <summary>
    ''' Resolves an integer from a reference held in the PF attribute, written as a control
    ''' name, a dot and a property name. The reference must split into exactly two parts. For
    ''' box.Width, box and container go to Global.A.MG.FindControl; if that returns a GD, its KC("Width")
    ''' text is converted with Val, which reads leading digits and gives 0 for non-numeric text.
    ''' No dot, two or more dots, or a control of another type all leave defaultValue.
    ''' </summary>
    Public Shared Function MI(ByVal attributes As XmlAttributeCollection, ByVal name As String, ByVal defaultValue As Integer, ByVal container As Control) As Integer
        Dim result As Integer, reference As String, propertyName As String, parts As String(), controlName As String, found As Control, source As GD, text As String
        result = defaultValue
        reference = FI(attributes, PF, EM.C(747))
        parts = reference.Split({"."c})
        If parts.Length = 2 Then
            controlName = parts(0)
            propertyName = parts(1)
            ' The Global qualifier is needed because MG inside this class names the shared
            ' string field, not the type.
            found = Global.A.MG.FindControl(controlName, container)
            If TypeOf found Is GD Then
                source = CType(found, GD)
                text = source.GetVariable(propertyName)
                result = CInt(Val(text))
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the alignment attribute named by EM.C(65966). Each of the nine ContentAlignment
    ''' values is accepted under four spellings. Text outside the list, or a missing attribute,
    ''' leaves defaultAlignment.
    ''' </summary>
    Public Shared Function NI(ByVal attributes As XmlAttributeCollection, ByVal defaultAlignment As ContentAlignment) As ContentAlignment
        Dim result As ContentAlignment, attribute As XmlNode, text As String
        result = defaultAlignment
        attribute = attributes.GetNamedItem(EM.C(65966))
        If attribute IsNot Nothing Then
            text = attribute.Value
            Select Case text
                Case EM.C(65977), EM.C(65982), EM.C(65987), EM.C(65992)
                    result = ContentAlignment.TopLeft
                Case EM.C(65997), EM.C(66002), EM.C(66007), EM.C(66012)
                    result = ContentAlignment.MiddleLeft
                Case EM.C(66017), EM.C(66022), EM.C(66027), EM.C(66032)
                    result = ContentAlignment.BottomLeft
                Case EM.C(66037), EM.C(66042), EM.C(66047), EM.C(66052)
                    result = ContentAlignment.TopCenter
                Case EM.C(66057), EM.C(66062), EM.C(66067), EM.C(66072)
                    result = ContentAlignment.MiddleCenter
                Case EM.C(66077), EM.C(66082), EM.C(66087), EM.C(66092)
                    result = ContentAlignment.BottomCenter
                Case EM.C(66097), EM.C(66102), EM.C(66107), EM.C(66112)
                    result = ContentAlignment.TopRight
                Case EM.C(66117), EM.C(66122), EM.C(66127), EM.C(66132)
                    result = ContentAlignment.MiddleRight
                Case EM.C(66137), EM.C(66142), EM.C(66147), EM.C(66152)
                    result = ContentAlignment.BottomRight
            End Select
        End If
        Return result
    End Function

    ''' <summary>
    ''' Writes each alignment with the first spelling of its group in the reader overload above,
    ''' so a value written here and read back gives the same ContentAlignment. A value outside
    ''' the nine named members is written with the MiddleCenter spelling.
    ''' </summary>
    Public Shared Function NI(ByVal alignment As ContentAlignment) As String
        Select Case alignment
            Case ContentAlignment.BottomLeft
                Return EM.C(66017)
            Case ContentAlignment.BottomCenter
                Return EM.C(66077)
            Case ContentAlignment.BottomRight
                Return EM.C(66137)
            Case ContentAlignment.MiddleLeft
                Return EM.C(65997)
            Case ContentAlignment.MiddleCenter
                Return EM.C(66057)
            Case ContentAlignment.MiddleRight
                Return EM.C(66117)
            Case ContentAlignment.TopLeft
                Return EM.C(65977)
            Case ContentAlignment.TopCenter
                Return EM.C(66037)
            Case ContentAlignment.TopRight
                Return EM.C(66097)
            Case Else
                Return EM.C(66057)
        End Select
    End Function

    ''' <summary>
    ''' Writes True as EM.C(65873), one of the two prefixes the EI readers treat as true, so the
    ''' value round-trips. False is written as EM.C(66157).
    ''' </summary>
    Public Shared Function EI(ByVal value As Boolean) As String
        If value = True Then
            Return EM.C(65873)
        Else
            Return EM.C(66157)
        End If
    End Function

    ''' <summary>
    ''' Runs the same prefix test as the attribute reader on a bare string; text must not be
    ''' Nothing, because StartsWith is called on it directly.
    ''' </summary>
    Public Shared Function EI(ByVal text As String) As Boolean
        If text.StartsWith(EM.C(65873)) Or text.StartsWith(EM.C(43890)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Converts text to a Color. Nothing or blank text gives defaultColor. Trimmed text that
    ''' starts with EM.C(13495), in any case, is read as three two-character fields at positions
    ''' 2, 4 and 6 for red, green and blue. Each field is prefixed with EM.C(13500) and
    ''' converted with Val. Any other text goes to Color.FromName.
    ''' </summary>
    Public Shared Function OI(ByVal text As String, ByVal defaultColor As Color) As Color
        Dim result As Color
        result = defaultColor
        If text Is Nothing Then
            result = defaultColor
        ElseIf text.Trim.Length = 0 Then
            result = defaultColor
        ElseIf text.Trim.ToLower.StartsWith(EM.C(13495)) Then
            ' The trimmed text needs at least eight characters, since the last field occupies
            ' positions 6 and 7; shorter text makes Substring throw
            ' ArgumentOutOfRangeException. Characters after position 7 are ignored. Each field
            ' must come out between 0 and 255, or Color.FromArgb throws ArgumentException.
            text = text.Trim.ToUpper
            Dim blue As Integer, green As Integer, red As Integer
            red = CInt(Val(EM.C(13500) & text.Substring(2, 2)))
            green = CInt(Val(EM.C(13500) & text.Substring(4, 2)))
            blue = CInt(Val(EM.C(13500) & text.Substring(6, 2)))
            result = Color.FromArgb(red, green, blue)
        Else
            ' Color.FromName does not fail on an unknown name; it returns a colour whose
            ' components are all zero, so a misspelt name yields that colour rather than
            ' defaultColor.
            result = Color.FromName(text.Trim)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Wraps xmlString through ZJ, takes the first child of the wrapper root and reads one
    ''' attribute from it. xmlString must parse and must put an element first, because that
    ''' node's attribute collection is read directly.
    ''' </summary>
    Public Shared Function FI(ByVal xmlString As String, ByVal name As String, ByVal defaultValue As String) As String
        Dim result As String, document As XmlDocument, node As XmlNode, root As XmlElement
        document = ZJ(EM.C(747), xmlString)
        root = document.DocumentElement
        node = root.FirstChild
        result = FI(node.Attributes, name, defaultValue)
        Return result
    End Function

    ''' <summary>
    ''' Concatenates the OuterXml of every node in list order with no separator; a Nothing list
    ''' gives an empty string.
    ''' </summary>
    Public Shared Function PI(ByVal nodes As XmlNodeList) As String
        Dim builder As StringBuilder, node As XmlNode
        builder = New StringBuilder
        If nodes IsNot Nothing Then
            For Each node In nodes
                builder.Append(node.OuterXml)
            Next
        End If
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Counts the nodes that xpath selects under node, with 0 for a Nothing node. The count is
    ''' returned as Int16, so more than 32767 matches makes Convert.ToInt16 throw
    ''' OverflowException.
    ''' </summary>
    Public Shared Function QI(ByVal node As XmlNode, ByVal xpath As String) As Int16
        Dim count As Integer, matches As XmlNodeList
        count = 0
        If node IsNot Nothing Then
            matches = node.SelectNodes(xpath)
            If matches IsNot Nothing Then
                count = matches.Count
            End If
        End If
        Return Convert.ToInt16(count)
    End Function

    ''' <summary>
    ''' Serialises node, optionally pruned. With prune True the work is done on node.Clone, a
    ''' deep copy, so the caller's node keeps all its children. What is removed depends on the
    ''' element name. For I, the nodes matched by EM.C(53351) followed by M or by Y are removed.
    ''' For Y, the M, DB and S matches are removed, along with the S nodes reached through FB.
    ''' </summary>
    Public Shared Function RI(ByVal node As XmlNode, ByVal prune As Boolean) As String
        Dim builder As StringBuilder, target As XmlNode
        target = node
        If node IsNot Nothing Then
            If prune = True Then
                target = node.Clone
                Dim matches As XmlNodeList, child As XmlNode, parent As XmlNode
                ' A name other than D, E, I, Y or FB matches no case, so nothing is removed
                ' and the clone is serialised whole.
                Select Case target.Name
                    Case D, E
                    Case I
                        matches = target.SelectNodes(EM.C(53351) & M)
                        ' Each match is removed through its own ParentNode, so a match that is
                        ' not a direct child of the clone is removed as well.
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next
                        matches = target.SelectNodes(EM.C(53351) & Y)
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next

                    Case Y
                        matches = target.SelectNodes(EM.C(53351) & M)
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next
                        matches = target.SelectNodes(EM.C(53351) & FB & EM.C(39646) & S) 'on the front page, a program cannot have children programs that are labs or episodes
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next
                        matches = target.SelectNodes(EM.C(53351) & DB) 'on the front page, a program cannot have episodes with grade levels
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next
                        matches = target.SelectNodes(EM.C(53351) & S)
                        For Each child In matches
                            parent = child.ParentNode
                            parent.RemoveChild(child)
                        Next
                    Case FB
                End Select
            End If
        End If
        ' With prune False, or for D, E and FB, this is simply the OuterXml of node or its
        ' copy; a Nothing node gives an empty string.
        builder = New StringBuilder
        If target IsNot Nothing Then
            builder.Append(target.OuterXml)
        End If
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Parses xmlString and copies every attribute of the first node of attributesXml onto the
    ''' first node of xmlString through PJ, overwriting any with the same name. A new S child is
    ''' then inserted at the very start, with BC set to YG and LD copied across. InsertAfter
    ''' with Nothing as its reference places the new child first. The returned node belongs to
    ''' the temporary document made by ZJ.
    ''' </summary>
    Public Shared Function SI(ByVal attributesXml As String, ByVal xmlString As String) As XmlNode
        Dim newElement As XmlElement, attributeValue As String, document As XmlDocument, firstNode As XmlNode, root As XmlElement
        document = ZJ(EM.C(747), xmlString)
        root = document.DocumentElement
        firstNode = root.FirstChild
        PJ(CType(firstNode, XmlElement), attributesXml)
        ' LD is read after PJ has run, so an LD value supplied in attributesXml wins over the
        ' one in xmlString.
        attributeValue = FI(firstNode.Attributes, LD, EM.C(747))
        newElement = document.CreateElement(S)
        newElement.SetAttribute(BC, YG)
        newElement.SetAttribute(LD, attributeValue)
        firstNode.InsertAfter(newElement, Nothing)
        Return firstNode
    End Function

    ''' <summary>
    ''' Parses xmlString and walks the S children of its first node, sorting each one by its BC
    ''' value read through UJ. ZG items are left alone. When secondEntry is given, each YG item
    ''' gets two new children. The first is a U element holding firstEntry.UB() as text and
    ''' firstEntry.RB() in EC. The second is a V element holding secondEntry.RB() in EC. Two YG
    ''' items each receive their own pair. The returned node belongs to the temporary document.
    ''' </summary>
    Public Shared Function TI(ByVal xmlString As String, ByVal secondEntry As DC, ByVal firstEntry As JC) As XmlNode
        Dim newElement As XmlElement, code As String, text As String, key As String, items As XmlNodeList
        Dim document As XmlDocument, item As XmlNode, firstNode As XmlNode, root As XmlElement
        document = ZJ(EM.C(747), xmlString)
        root = document.DocumentElement
        firstNode = root.FirstChild
        items = firstNode.SelectNodes(S)
        For Each item In items
            key = UJ(item)
            Select Case key
                Case ZG
                Case YG
                    If (secondEntry IsNot Nothing) Then
                        text = firstEntry.UB()
                        code = firstEntry.RB()
                        newElement = document.CreateElement(U)
                        newElement.InnerText = text
                        newElement.SetAttribute(EC, code)
                        item.AppendChild(newElement)
                        code = secondEntry.RB()
                        newElement = document.CreateElement(V)
                        newElement.SetAttribute(EC, code)
                        item.AppendChild(newElement)
                    End If
            End Select
        Next
        Return firstNode
    End Function

    ''' <summary>
    ''' Replaces one node inside the first node of xmlString. The XPath comes from the
    ''' EM.C(66160) pattern filled with the DC key and id. If nothing matches, oldNode is
    ''' Nothing and reading its ParentNode throws NullReferenceException, so the id must exist.
    ''' The replacement is the first node of replacementXml, imported deeply into the same
    ''' document as the node it replaces, because ReplaceChild throws for a node owned by
    ''' another document.
    ''' </summary>
    Public Shared Function UI(ByVal xmlString As String, ByVal replacementXml As String, ByVal id As String) As XmlNode
        Dim imported As XmlNode, pattern As String, xpath As String, document As XmlDocument, replacementDocument As XmlDocument
        Dim firstNode As XmlNode, replacementNode As XmlNode, oldNode As XmlNode, parent As XmlNode
        document = ZJ(EM.C(747), xmlString)
        Dim root As XmlElement
        root = document.DocumentElement
        firstNode = root.FirstChild
        pattern = EM.C(66160)
        xpath = String.Format(pattern, DC, id)
        oldNode = firstNode.SelectSingleNode(xpath)
        parent = oldNode.ParentNode
        replacementDocument = ZJ(EM.C(747), replacementXml)
        Dim replacementRoot As XmlElement
        replacementRoot = replacementDocument.DocumentElement
        replacementNode = replacementRoot.FirstChild
        imported = document.ImportNode(replacementNode, True)
        parent.ReplaceChild(imported, oldNode)
        Return firstNode
    End Function

    ''' <summary>
    ''' Finds a node with the same EM.C(66160) pattern, DC key and id as UI and removes it. The
    ''' parsed first node is returned without that node. The id must match, or ParentNode is
    ''' read from Nothing and throws.
    ''' </summary>
    Public Shared Function VI(ByVal xmlString As String, ByVal unused As String, ByVal id As String) As XmlNode
        Dim pattern As String, xpath As String, document As XmlDocument, firstNode As XmlNode, oldNode As XmlNode, parent As XmlNode
        document = ZJ(EM.C(747), xmlString)
        Dim root As XmlElement
        root = document.DocumentElement
        firstNode = root.FirstChild
        pattern = EM.C(66160)
        xpath = String.Format(pattern, DC, id)
        oldNode = firstNode.SelectSingleNode(xpath)
        parent = oldNode.ParentNode
        parent.RemoveChild(oldNode)
        Return firstNode
    End Function

    ''' <summary>
    ''' Wraps innerXml between two fixed EM.C pieces, parses the result and returns the children
    ''' of the new root, so a string holding several sibling elements can be read as one list.
    ''' The list belongs to a new document, so its nodes must be imported with ImportNode before
    ''' they are placed in another document. Malformed input makes LoadXml throw XmlException.
    ''' </summary>
    Public Shared Function WI(ByVal innerXml As String) As XmlNodeList
        Dim wrapped As String, document As XmlDocument, root As XmlElement
        wrapped = EM.C(66197) & innerXml & EM.C(66230)
        document = New XmlDocument
        document.LoadXml(wrapped)
        root = document.DocumentElement
        WI = root.ChildNodes
    End Function

    ''' <summary>
    ''' Wraps innerXml with a different pair of EM.C pieces and returns only the first child of
    ''' the root, or Nothing when innerXml yields no nodes.
    ''' </summary>
    Public Shared Function XI(ByVal innerXml As String) As XmlNode
        Dim wrapped As String, document As XmlDocument, root As XmlElement
        wrapped = EM.C(66261) & innerXml & EM.C(66290)
        document = New XmlDocument
        document.LoadXml(wrapped)
        root = document.DocumentElement
        XI = root.FirstChild
    End Function

    ''' <summary>
    ''' Merges two node lists into a new document loaded from EM.C(66321). Every node of first
    ''' is imported deeply and appended to its document element, then every node of second, so
    ''' the inputs are copied and not moved. The child nodes of the document's first child are
    ''' returned. With both lists Nothing or empty, the list is empty.
    ''' </summary>
    Public Shared Function YI(ByVal first As XmlNodeList, ByVal second As XmlNodeList) As XmlNodeList
        Dim index As Integer, count As Integer, document As XmlDocument, fragment As XmlDocumentFragment, imported As XmlNode
        document = New XmlDocument
        document.LoadXml(EM.C(66321))
        fragment = document.CreateDocumentFragment
        If first IsNot Nothing Then
            count = first.Count
            If count > 0 Then
                ' The loop runs from 1 to count and reads Item(index - 1), which covers the
                ' zero-based positions 0 to count - 1.
                For index = 1 To count
                    imported = document.ImportNode(first.Item(index - 1), True)
                    document.DocumentElement.AppendChild(imported)
                Next
            End If
        End If
        If second IsNot Nothing Then
            count = second.Count
            If count > 0 Then
                For index = 1 To count
                    imported = document.ImportNode(second.Item(index - 1), True)
                    document.DocumentElement.AppendChild(imported)
                Next
            End If
        End If
        Return document.FirstChild.ChildNodes
    End Function

    ''' <summary>
    ''' Builds a numbered listing of nodes. A non-empty title is surrounded by EM.C(9740). With
    ''' escape True, that heading part is wrapped in EM.C(66356) and EM.C(66373), and each entry
    ''' is followed by EM.C(66420). Each entry starts with EM.C(12982), then EM.C(9600), its
    ''' one-based number and EM.C(66394). For three nodes the numbers 1, 2 and 3 follow list
    ''' order. title must not be Nothing, because its Length is read.
    ''' </summary>
    Public Shared Function ZI(ByVal nodes As XmlNodeList, ByVal title As String, ByVal escape As Boolean) As String
        Dim result As String, count As Integer, index As Integer, node As XmlNode
        result = EM.C(747)
        If nodes Is Nothing Then
            Return result
        End If
        count = nodes.Count
        If count > 0 Then
            If title.Length > 0 Then
                result &= EM.C(9740)
                result &= title
                result &= EM.C(9740)
            End If
            If escape Then
                result = EM.C(66356) & result & EM.C(66373)
            End If
            For index = 1 To count
                result &= EM.C(12982)
                result &= (EM.C(9600) & CStr(index) & EM.C(66394))
                node = nodes.Item(index - 1)
                ' A node with no attributes contributes only its InnerXml, without escaping
                ' even when escape is True, so its own tag is left out. Any other node gives
                ' its OuterXml, and with escape on it gets the same two replacements DJ makes
                ' for EM.C(66399) and EM.C(21002).
                If node.Attributes.Count = 0 Then
                    result &= node.InnerXml
                Else
                    If escape Then
                        result &= node.OuterXml.Replace(EM.C(66399), EM.C(66402)).Replace(EM.C(21002), EM.C(66411))
                    Else
                        result &= node.OuterXml
                    End If
                End If
                result &= EM.C(9740)
                If escape Then
                    result &= EM.C(66420)
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the current local time formatted with the EM.C(40962) pattern; IJ stores this
    ''' value in the QC attribute after it reloads a node.
    ''' </summary>
    Public Shared Function AJ() As String
        Dim now As Date
        now = Date.Now
        Return now.ToString(EM.C(40962))
    End Function

    ''' <summary>
    ''' Fills the EM.C(66431) pattern with the keys DB, OE, EB, BC, ND and TD as arguments 0 to
    ''' 5 and address as argument 6; address is inserted as given.
    ''' </summary>
    Public Shared Function BJ(ByVal address As String) As String
        Dim pattern As String, result As String
        pattern = EM.C(66431)
        result = String.Format(pattern, DB, OE, _
        EB, BC, ND, TD, address)
        Return result
    End Function

    ''' <summary>
    ''' Returns the concatenated OuterXml of node's DB children when there are any. Otherwise
    ''' its EB children are concatenated and placed as argument 2 of the EM.C(66526) pattern,
    ''' with DB and OE as arguments 0 and 1. With neither kind present, the result is EM.C(747).
    ''' </summary>
    Public Shared Function CJ(ByVal node As XmlNode) As String
        Dim primaryNodes As XmlNodeList, secondaryNodes As XmlNodeList, hasPrimary As Boolean, hasSecondary As Boolean, result As String
        result = EM.C(747)
        primaryNodes = node.SelectNodes(DB)
        If primaryNodes Is Nothing OrElse primaryNodes.Count <= 0 Then
            hasPrimary = False
        Else
            hasPrimary = True
        End If
        If hasPrimary Then
            result = PI(primaryNodes)
        Else
            secondaryNodes = node.SelectNodes(EB)
            If secondaryNodes Is Nothing OrElse secondaryNodes.Count <= 0 Then
                hasSecondary = False
            Else
                hasSecondary = True
            End If
            If hasSecondary Then
                Dim innerXml As String, pattern As String
                innerXml = PI(secondaryNodes)
                pattern = EM.C(66526)
                result = String.Format(pattern, DB, OE, innerXml)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Applies five replacements in a fixed order to a copy of text. The first pair runs before
    ''' the others, so text that the later replacements insert is never rewritten by it; moved
    ''' further down, it would act on their output as well. The EM.C(66399) and EM.C(21002)
    ''' pairs are the same ones ZI applies when escaping.
    ''' </summary>
    Public Shared Function DJ(ByVal text As String) As String
        Dim builder As New StringBuilder(text)

        builder.Replace(EM.C(6285), _
            EM.C(66571))

        builder.Replace(EM.C(66399), _
            EM.C(66402))
        builder.Replace(EM.C(21002), _
            EM.C(66411))

        builder.Replace(EM.C(66582), _
            EM.C(66585))
        builder.Replace(EM.C(22634), _
                        EM.C(66598))

        Return builder.ToString

    End Function

    ''' <summary>
    ''' Keeps characters whose codes fall in a fixed set: 32 (space), 40 to 46, 48 to 57
    ''' (digits), 58, 63, 65 to 90 (A to Z), 92, 95 and 97 to 122 (a to z). Every other
    ''' character is written as EM.C(66611), its decimal code and EM.C(13529). For example, a
    ''' character with code 233 becomes EM.C(66611) &amp; "233" &amp; EM.C(13529), while letters
    ''' and digits pass through unchanged.
    ''' </summary>
    Public Shared Function EJ(ByVal text As String) As String
        Dim result As String, character As Char, code As Int32
        result = EM.C(747)
        For Each character In text
            code = AscW(character)
            If (code >= 40 And code <= 46) Or _
                (code >= 48 And code <= 57) Or _
                (code >= 65 And code <= 90) Or _
                (code >= 97 And code <= 122) Or _
                (code = 32) Or (code = 58) Or _
                (code = 63) Or (code = 92) Or _
                (code = 95) Then
                result &= character
            Else
                result &= EM.C(66611) & code.ToString & EM.C(13529)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The test uses the UTF-16 code from AscW, so code 0 is encoded while code 128 is kept.
    ''' For example, ß (code 223) becomes EM.C(66611) &amp; "223" &amp; EM.C(13529).
    ''' </summary>
    Public Shared Function FJ(ByVal text As String) As String
        Dim result As String, character As Char, code As Int32
        ''Every character outside the range 1 to 128 is written as a numeric code.
        result = EM.C(747)
        For Each character In text
            code = AscW(character)
            If code >= 1 AndAlso code <= 128 Then
                result &= character
            Else
                result &= EM.C(66611) & code.ToString & EM.C(13529)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Builds the path of the file that HJ writes and IJ reads for a node. It takes the folder
    ''' part of node.BaseURI, cuts off as many leading characters as EM.C(11381) is long, then
    ''' adds the LC folder from cmcFiles and the node's DC value with EM.C(25453) appended. For
    ''' a BaseURI made of that prefix and C:/data/show.xml with DC value p7, the result is
    ''' C:/data, the LC folder, then p7 and EM.C(25453), joined by '/'. A node with no DC value
    ''' gives a path that ends at the separator.
    ''' </summary>
    Private Shared Function GetLocalFilePath(ByVal node As XmlNode) As String
        Dim separator As String, baseUri As String
        Dim fileName As String, nodeId As String
        fileName = EM.C(747)
        nodeId = HI(node)
        If nodeId.Length > 0 Then
            fileName = nodeId & EM.C(25453)
        End If

        baseUri = node.BaseURI
        separator = CStr(System.IO.Path.AltDirectorySeparatorChar)
        Dim uriPrefix As String, folder As String
        uriPrefix = EM.C(11381)
        ' LastIndexOf finds the final '/', so only the file name is dropped. BaseURI must
        ' contain a '/', or Substring receives -1 and throws.
        folder = baseUri.Substring(0, baseUri.LastIndexOf(System.IO.Path.AltDirectorySeparatorChar))
        folder = folder.Substring(uriPrefix.Length)
        folder = folder & separator & Telsavex.mc.mcGlobals.cmcFiles.LC & separator & fileName
        Return folder
    End Function

    ''' <summary>
    ''' Saves node as indented UTF-16 XML at the path from GetLocalFilePath, then starts
    ''' EM.C(66616) with that path, wrapped in EM.C(22634), as its argument. IJ later reads the
    ''' same file back. A node with no DC value returns False and writes nothing.
    ''' WriteStartDocument is never called, so no XML declaration is written and the saved
    ''' element is the file's first node, which IJ relies on through FirstChild.
    ''' </summary>
    Public Shared Function HJ(ByVal node As XmlNode) As Boolean
        Dim nodeId As String
        nodeId = HI(node)
        If nodeId.Length = 0 Then
            Return False
        End If
        Dim reader As XmlNodeReader, writer As XmlTextWriter, path As String
        path = GetLocalFilePath(node)
        reader = New XmlNodeReader(node)
        writer = New XmlTextWriter(path, System.Text.Encoding.Unicode)
        writer.Formatting = Formatting.Indented
        ' With defattr False, WriteNode leaves out attributes that come only from schema or
        ' DTD defaults, so only the attributes present on the node are saved.
        writer.WriteNode(reader, False)
        ' The writer is closed before the external process starts, so the file is complete and
        ' flushed when EM.C(66616) opens it.
        writer.Close()
        reader.Close()
        path = EM.C(22634) & path & EM.C(22634)
        Process.Start(EM.C(66616), path)
        Return True
    End Function

    ''' <summary>
    ''' Reloads the file written by HJ. The children of node are replaced with the children of
    ''' the file's first node, and QC is set to the AJ timestamp. Only the inner content comes
    ''' from the file; node keeps its own attributes apart from QC. node must be an XmlElement,
    ''' or the CType cast throws InvalidCastException. When the file is missing, a message
    ''' naming the path is shown and Nothing is returned.
    ''' </summary>
    Public Shared Function IJ(ByVal node As XmlNode) As XmlNode
        Dim path As String, document As XmlDocument, element As XmlElement, timestamp As String
        path = GetLocalFilePath(node)
        If System.IO.File.Exists(path) Then
            document = New XmlDocument
            ' XmlResolver is set to Nothing so loading never fetches external DTDs or entities
            ' that the file refers to.
            document.XmlResolver = Nothing
            document.Load(path)
            node.InnerXml = document.FirstChild.InnerXml
            timestamp = AJ()
            element = CType(node, XmlElement)
            element.SetAttribute(QC, timestamp)
            Return node
        End If
        Dim message As String, answer As DialogResult
        message = EM.C(66639) & path & EM.C(66656)
        answer = MessageBox.Show(message, EM.C(66689))
        Return Nothing
    End Function

    ''' <summary>
    ''' Decodes entity-style sequences in text. Empty text is returned at once. Nothing changes
    ''' unless text contains EM.C(66708), which is also the join string of the numeric pass at
    ''' the end. Named sequences are replaced first, then the fixed markers, then numeric codes.
    ''' text must not be Nothing.
    ''' </summary>
    Public Shared Function JJ(ByVal text As String) As String
        If text.Length = 0 Then Return text
        If text.IndexOf(EM.C(66708)) <> -1 Then
            Dim useWideMarkers As Boolean = True
            Dim isWin98 As Boolean, isWinMe As Boolean, osInfo As OperatingSystem
            osInfo = Environment.OSVersion
            ' On the Win32Windows platform, major version 4 or higher with minor 1 to 89 is
            ' one case and minor 90 or higher is the other. Both take the first branch, whose
            ' replacements are EM.C strings. Every other system, including all Win32NT
            ' versions, takes the Else branch with literal characters.
            isWin98 = osInfo.Platform = PlatformID.Win32Windows And osInfo.Version.Major >= 4 And osInfo.Version.Minor < 90 And osInfo.Version.Minor > 0
            isWinMe = osInfo.Platform = PlatformID.Win32Windows And osInfo.Version.Major >= 4 And osInfo.Version.Minor >= 90
            If isWin98 Or isWinMe Then
                ' Change the HTML encodings to unicode encoding
                text = text.Replace(EM.C(66711), EM.C(6285))
                text = text.Replace(EM.C(6288), EM.C(6285))
                text = text.Replace(EM.C(66722), EM.C(66399))  'less than
                text = text.Replace(EM.C(66731), EM.C(21002))  'greater than
                text = text.Replace(EM.C(66740), EM.C(66751))
                text = text.Replace(EM.C(66768), EM.C(22634))  'quotation mark
                text = text.Replace(EM.C(66781), EM.C(9867))  '&sup1
                text = text.Replace(EM.C(66794), EM.C(64865))  '&sup2
                text = text.Replace(EM.C(66807), EM.C(66820))  '&sup3
                ' Two different sequences, EM.C(66823) and EM.C(66847), map to the same result
                ' here, just as both map to Å in the Else branch.
                text = text.Replace(EM.C(66823), EM.C(66830))
                text = text.Replace(EM.C(66847), EM.C(66830))
                'Greek characters...
                text = text.Replace(EM.C(66862), EM.C(66877))  '&alpha;
                text = text.Replace(EM.C(66888), EM.C(66901))  '&beta;
                text = text.Replace(EM.C(66910), EM.C(66925))  '&gamma;
                text = text.Replace(EM.C(66936), EM.C(66951))  '&delta;
                text = text.Replace(EM.C(66962), EM.C(66981))  '&epsilon;
                text = text.Replace(EM.C(66996), EM.C(67009))  '&zeta;
                text = text.Replace(EM.C(67018), EM.C(67029)) '&eta;
                text = text.Replace(EM.C(67036), EM.C(67051)) '&theta;
                text = text.Replace(EM.C(67062), EM.C(67075)) '&iota;
                text = text.Replace(EM.C(67084), EM.C(67099))  '&kappa;
                text = text.Replace(EM.C(67110), EM.C(67127))  '&lambda;
                text = text.Replace(EM.C(67140), EM.C(67149))  '&mu;
                text = text.Replace(EM.C(67154), EM.C(67163))  '&nu;
                text = text.Replace(EM.C(67168), EM.C(67177))  '&xi;
                text = text.Replace(EM.C(67182), EM.C(67201))  '&omicron;
                text = text.Replace(EM.C(67216), EM.C(67225))  '&pi;
                text = text.Replace(EM.C(67230), EM.C(67241))  '&rho;
                ' This entry and the next are separate sequences with separate results,
                ' matching the final-form ς and the ordinary σ in the Else branch.
                text = text.Replace(EM.C(67248), EM.C(67265))
                text = text.Replace(EM.C(67278), EM.C(67293)) '&sigma;
                text = text.Replace(EM.C(67304), EM.C(67315))  '&tau;
                text = text.Replace(EM.C(67322), EM.C(67341))  '&upsilon;
                text = text.Replace(EM.C(67356), EM.C(67367))  '&phi;
                text = text.Replace(EM.C(67374), EM.C(67385))  '&chi;
                text = text.Replace(EM.C(67392), EM.C(67403))  '&psi;
                ' From here to the end of this branch the entries run in the same order as the
                ' Else branch, from ω through the uppercase letters to Ω.
                text = text.Replace(EM.C(67410), EM.C(67425))
                text = text.Replace(EM.C(67436), EM.C(67451))
                text = text.Replace(EM.C(67462), EM.C(67475))
                text = text.Replace(EM.C(67484), EM.C(67499))
                text = text.Replace(EM.C(67510), EM.C(67525))
                text = text.Replace(EM.C(67536), EM.C(67555))
                text = text.Replace(EM.C(67570), EM.C(67583))
                text = text.Replace(EM.C(67592), EM.C(67603))
                text = text.Replace(EM.C(67610), EM.C(67625))
                text = text.Replace(EM.C(67636), EM.C(67649))
                text = text.Replace(EM.C(67658), EM.C(67673))
                text = text.Replace(EM.C(67684), EM.C(67701))
                text = text.Replace(EM.C(67714), EM.C(67723))
                text = text.Replace(EM.C(67728), EM.C(67737))
                text = text.Replace(EM.C(67742), EM.C(67751))
                text = text.Replace(EM.C(67756), EM.C(67775))
                text = text.Replace(EM.C(67790), EM.C(67799))
                text = text.Replace(EM.C(67804), EM.C(67815))
                text = text.Replace(EM.C(67822), EM.C(67837))
                text = text.Replace(EM.C(67848), EM.C(67859))
                text = text.Replace(EM.C(67866), EM.C(67885))
                text = text.Replace(EM.C(67900), EM.C(67911))
                text = text.Replace(EM.C(67918), EM.C(67929))
                text = text.Replace(EM.C(67936), EM.C(67947))
                text = text.Replace(EM.C(67954), EM.C(67969))
            Else
                ' Change the HTML encodings to unicode encoding
                text = text.Replace(EM.C(66711), EM.C(6285))
                text = text.Replace(EM.C(6288), EM.C(6285))
                text = text.Replace(EM.C(66722), "<"c.ToString)  'less than
                text = text.Replace(EM.C(66731), ">"c.ToString)  'greater than
                text = text.Replace(EM.C(66740), "°"c.ToString)
                text = text.Replace(EM.C(66768), """"c.ToString)  'quotation mark
                text = text.Replace(EM.C(66781), "¹"c.ToString)  '&sup1
                text = text.Replace(EM.C(66794), "²"c.ToString)  '&sup2
                text = text.Replace(EM.C(66807), "³"c.ToString)  '&sup3
                ' Two different sequences both yield Å.
                text = text.Replace(EM.C(66823), "Å"c.ToString)
                text = text.Replace(EM.C(66847), "Å"c.ToString)
                'Greek characters...
                text = text.Replace(EM.C(66862), "α"c.ToString)  '&alpha;
                text = text.Replace(EM.C(66888), "β"c.ToString)  '&beta;
                text = text.Replace(EM.C(66910), "γ"c.ToString)  '&gamma;
                text = text.Replace(EM.C(66936), "δ"c.ToString)  '&delta;
                text = text.Replace(EM.C(66962), "ε"c.ToString)  '&epsilon;
                text = text.Replace(EM.C(66996), "ζ"c.ToString)  '&zeta;
                text = text.Replace(EM.C(67018), "η"c.ToString) '&eta;
                text = text.Replace(EM.C(67036), "θ"c.ToString) '&theta;
                text = text.Replace(EM.C(67062), "ι"c.ToString) '&iota;
                text = text.Replace(EM.C(67084), "κ"c.ToString)  '&kappa;
                text = text.Replace(EM.C(67110), "λ"c.ToString)  '&lambda;
                text = text.Replace(EM.C(67140), "μ"c.ToString)  '&mu;
                text = text.Replace(EM.C(67154), "ν"c.ToString)  '&nu;
                text = text.Replace(EM.C(67168), "ξ"c.ToString)  '&xi;
                text = text.Replace(EM.C(67182), "ο"c.ToString)  '&omicron;
                text = text.Replace(EM.C(67216), "π"c.ToString)  '&pi;
                text = text.Replace(EM.C(67230), "ρ"c.ToString)  '&rho;
                ' The final-form ς has its own entry, separate from σ on the next line.
                text = text.Replace(EM.C(67248), "ς"c.ToString)
                text = text.Replace(EM.C(67278), "σ"c.ToString) '&sigma;
                text = text.Replace(EM.C(67304), "τ"c.ToString)  '&tau;
                text = text.Replace(EM.C(67322), "υ"c.ToString)  '&upsilon;
                text = text.Replace(EM.C(67356), "φ"c.ToString)  '&phi;
                text = text.Replace(EM.C(67374), "χ"c.ToString)  '&chi;
                text = text.Replace(EM.C(67392), "ψ"c.ToString)  '&psi;
                text = text.Replace(EM.C(67410), "ω"c.ToString)
                ' The uppercase Greek letters follow in the same order as the lowercase ones
                ' above, each with its own entry.
                text = text.Replace(EM.C(67436), "Α"c.ToString)
                text = text.Replace(EM.C(67462), "Β"c.ToString)
                text = text.Replace(EM.C(67484), "Γ"c.ToString)
                text = text.Replace(EM.C(67510), "Δ"c.ToString)
                text = text.Replace(EM.C(67536), "Ε"c.ToString)
                text = text.Replace(EM.C(67570), "Ζ"c.ToString)
                text = text.Replace(EM.C(67592), "Η"c.ToString)
                text = text.Replace(EM.C(67610), "Θ"c.ToString)
                text = text.Replace(EM.C(67636), "Ι"c.ToString)
                text = text.Replace(EM.C(67658), "Κ"c.ToString)
                text = text.Replace(EM.C(67684), "Λ"c.ToString)
                text = text.Replace(EM.C(67714), "Μ"c.ToString)
                text = text.Replace(EM.C(67728), "Ν"c.ToString)
                text = text.Replace(EM.C(67742), "Ξ"c.ToString)
                text = text.Replace(EM.C(67756), "Ο"c.ToString)
                text = text.Replace(EM.C(67790), "Π"c.ToString)
                text = text.Replace(EM.C(67804), "Ρ"c.ToString)
                text = text.Replace(EM.C(67822), "Σ"c.ToString)
                text = text.Replace(EM.C(67848), "Τ"c.ToString)
                text = text.Replace(EM.C(67866), "Υ"c.ToString)
                text = text.Replace(EM.C(67900), "Φ"c.ToString)
                text = text.Replace(EM.C(67918), "Χ"c.ToString)
                text = text.Replace(EM.C(67936), "Ψ"c.ToString)
                text = text.Replace(EM.C(67954), "Ω"c.ToString)
            End If
            If useWideMarkers Then
                ' EM.C(54672) is the same string that field A holds.
                text = text.Replace(EM.C(54672), EM.C(67980))
                text = text.Replace(EM.C(14802), EM.C(63811))
            Else
                text = text.Replace(EM.C(54672), EM.C(9740))
                text = text.Replace(EM.C(14802), EM.C(15742))
            End If
            ' Ten fixed pairs run on every system, after the OS-specific replacements.
            text = text.Replace(EM.C(67991), EM.C(67998))
            text = text.Replace(EM.C(68005), EM.C(68014))
            text = text.Replace(EM.C(68023), EM.C(68030))
            text = text.Replace(EM.C(68037), EM.C(68046))
            text = text.Replace(EM.C(68055), EM.C(68062))
            text = text.Replace(EM.C(68069), EM.C(68078))
            text = text.Replace(EM.C(68087), EM.C(68098))
            text = text.Replace(EM.C(68123), EM.C(68136))
            text = text.Replace(EM.C(68165), EM.C(68176))
            text = text.Replace(EM.C(68201), EM.C(68214))
            Dim parts As String(), index As Integer, code As Integer, part As String
            ' The numeric pass runs only when EM.C(68243) occurs. The text is split on '{'. In
            ' each piece that starts with EM.C(14799), the first character is dropped, Val
            ' reads the number at the front, and ChrW of that number replaces everything
            ' before the first EM.C(20938). For a piece made of EM.C(14799), 945, EM.C(20938)
            ' and " rest", the result is ChrW(945), EM.C(20938) and " rest". A qualifying
            ' piece with no EM.C(20938) makes Substring receive -1 and throw. A number above
            ' 65535 makes ChrW throw.
            If text.IndexOf(EM.C(68243)) <> -1 Then
                parts = text.Split("{"c)
                index = 0
                For index = 0 To parts.Length - 1
                    part = parts(index)
                    If part.StartsWith(EM.C(14799)) Then
                        part = part.Substring(1)
                        code = CInt(Val(part))
                        parts(index) = (ChrW(code)).ToString & part.Substring(part.IndexOf(EM.C(20938)))
                    End If
                Next
                ' The pieces are rejoined with EM.C(66708). Then every EM.C(66708) and every
                ' EM.C(20938) anywhere in the text is replaced with EM.C(747), not only those
                ' next to a converted code.
                text = Join(parts, EM.C(66708))
                text = text.Replace(EM.C(66708), EM.C(747)) 'remove temporary string
                text = text.Replace(EM.C(20938), EM.C(747)) 'remove character code
            End If
        End If
        Return text
    End Function

    ''' <summary>
    ''' Fills the shared EM.C(68248) pattern with XB, BC, QF, KF, message, NF and detail as
    ''' arguments 0 to 6. message and detail are inserted unchanged, so any markup characters in
    ''' them reach the result as they are.
    ''' </summary>
    Public Shared Function KJ(ByVal message As String, ByVal detail As String) As String
        Dim pattern As String
        pattern = EM.C(68248)
        Return String.Format(pattern, XB, BC, QF, KF, message, NF, detail)
    End Function

    ''' <summary>
    ''' Same pattern and arguments as KJ, except that RF takes QF's place as argument 2.
    ''' </summary>
    Public Shared Function LJ(ByVal message As String, ByVal detail As String) As String
        Dim pattern As String
        pattern = EM.C(68248)
        Return String.Format(pattern, XB, BC, RF, KF, message, NF, detail)
    End Function

    ''' <summary>
    ''' Uses the larger EM.C(68323) pattern with nine arguments: XB, BC, SF, KF, message, LF,
    ''' detail, MF and extra as 0 to 8.
    ''' </summary>
    Public Shared Function MJ(ByVal message As String, ByVal detail As String, ByVal extra As String) As String
        Dim pattern As String
        pattern = EM.C(68323)
        Return String.Format(pattern, XB, BC, SF, KF, message, LF, detail, MF, extra)
    End Function

    ''' <summary>
    ''' Shortest of the four builders: the EM.C(68418) pattern with XB, BC, UF, KF and message
    ''' as arguments 0 to 4. Like the others and like YH, its output starts from XB.
    ''' </summary>
    Public Shared Function NJ(ByVal message As String) As String
        Dim pattern As String
        pattern = EM.C(68418)
        Return String.Format(pattern, XB, BC, UF, KF, message)
    End Function

    ''' <summary>
    ''' Loads fileName with external resolution turned off and returns ZH's result for xpath
    ''' under the document element, so the text is checked for blanks and decoded through JJ.
    ''' Any failure is caught, whether a missing file, malformed XML or an invalid XPath. The
    ''' default is then returned after a message box that shows the file name and the full
    ''' exception text, so the exception never reaches the caller.
    ''' </summary>
    Public Shared Function OJ(ByVal fileName As String, ByVal xpath As String, ByVal defaultValue As String) As String
        'returns the text of the node if it is found; else returns the default value
        Dim result As String, document As XmlDocument, root As XmlElement
        result = defaultValue
        Try
            '** opening the document
            document = New XmlDocument()
            document.XmlResolver = Nothing
            document.Load(fileName)
            root = document.DocumentElement
            result = ZH(root, xpath, defaultValue)
        Catch ex As Exception
            result = defaultValue
            Dim message As String
            Dim caption As String
            caption = EM.C(68475)
            message = EM.C(45194) & fileName & EM.C(19989) & ex.ToString
            MessageBox.Show(message, caption)
        Finally
            document = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Parses xmlString and copies each attribute of its first node onto programNode with
    ''' SetAttribute, overwriting attributes of the same name and keeping the others. Children
    ''' of the parsed node are ignored. The node is taken from FirstChild, so the string must
    ''' begin with the element itself; a leading declaration or comment would be taken instead.
    ''' </summary>
    Public Shared Sub PJ(ByVal programNode As XmlElement, ByVal xmlString As String)
        '  Purpose: Adds the attributes into node "programNode" from the xmlString.
        '           xmlString can be a complete node. However, before using this function
        '           programNode must be initialized.
        Dim attribute As XmlAttribute, document As XmlDocument
        document = New XmlDocument()
        document.LoadXml(xmlString)
        For Each attribute In document.FirstChild.Attributes
            programNode.SetAttribute(attribute.Name, attribute.Value)
        Next
        document = Nothing
    End Sub

    ''' <summary>
    ''' Each call parses the fixed EM.C(68542) string into a new document, so callers may change
    ''' the result without affecting one another.
    ''' </summary>
    Public Shared Function QJ() As XmlDocument
        Dim xmlString As String, document As XmlDocument
        xmlString = EM.C(68542)
        document = New XmlDocument
        document.LoadXml(xmlString)
        Return document
    End Function

    ''' <summary>
    ''' Joins EM.C(66399), tagName, EM.C(68617), innerXml, EM.C(68624), tagName and EM.C(21002)
    ''' into one string and parses it; ZJ below does exactly the same. innerXml is inserted as
    ''' markup, so it must be well-formed content.
    ''' </summary>
    Public Shared Function RJ(ByVal tagName As String, ByVal innerXml As String) As XmlDocument
        Dim xmlString As String, document As XmlDocument
        xmlString = EM.C(66399) & tagName & EM.C(68617) & innerXml & EM.C(68624) & tagName & EM.C(21002)
        document = New XmlDocument
        document.LoadXml(xmlString)
        Return document
    End Function

    ''' <summary>
    ''' Walks the S children of the root. For those whose BC value, read through UJ, is ZG, it
    ''' reads the text under EM.C(20902) and passes it with True to the PB method of
    ''' registry.SE(). When an entry comes back, an EM.C(1944) element is appended to the item,
    ''' holding the entry's RB() code, EM.C(15742) and its UB() text. YG items, the ones TI
    ''' fills, are skipped, and so is a ZG item whose lookup text has length 0 or finds no
    ''' entry.
    ''' </summary>
    Public Shared Sub SJ(ByVal document As XmlDocument)
        Dim newElement As XmlElement, registry As FG, code As String, lookupValue As String, text As String, key As String, items As XmlNodeList, item As XmlNode, root As XmlNode
        root = document.DocumentElement
        ' The Global qualifier is needed because FG inside this class names a shared string
        ' field rather than the type.
        registry = Global.A.FG.A
        items = root.SelectNodes(S)
        Dim entry As DC
        For Each item In items
            key = UJ(item)
            Select Case key
                Case ZG
                    lookupValue = ZH(item, EM.C(20902), EM.C(747))
                    If lookupValue.Length > 0 Then
                        entry = registry.SE().PB(lookupValue, True)
                        If (entry IsNot Nothing) Then
                            text = entry.UB()
                            code = entry.RB()
                            newElement = document.CreateElement(EM.C(1944))
                            newElement.InnerText = code & EM.C(15742) & text
                            item.AppendChild(newElement)
                        End If
                    End If
                Case YG
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Deletes every node that the XPath built from S, EM.C(53358), BC, EM.C(68629), DH and
    ''' EM.C(68634) selects from the document element, each through its own parent.
    ''' </summary>
    Public Shared Sub TJ(ByVal document As XmlDocument)
        Dim parent As XmlNode, child As XmlNode, matches As XmlNodeList, root As XmlNode, index As Integer
        root = document.DocumentElement
        parent = root
        matches = parent.SelectNodes(S & EM.C(53358) & BC & EM.C(68629) & DH & EM.C(68634))
        ' Walking from the highest index down means that each removal leaves the positions of
        ' the matches not yet visited unchanged, so no match is skipped.
        For index = matches.Count - 1 To 0 Step -1 'remove the last ones first
            child = matches.Item(index)
            parent = child.ParentNode
            parent.RemoveChild(child)
        Next
    End Sub

    ''' <summary>
    ''' Returns the BC attribute, the key that TI and SJ sort items by. It passes
    ''' node.Attributes straight to FI, so node must be an element; unlike HI, a node without an
    ''' attribute collection makes it throw.
    ''' </summary>
    Public Shared Function UJ(ByVal node As XmlNode) As String
        Dim attributes As XmlAttributeCollection
        attributes = node.Attributes
        Return FI(attributes, BC, EM.C(747))
    End Function

    ''' <summary>
    ''' Among nodes whose OE attribute (0 when missing) equals index, picks the one whose PE
    ''' attribute (1 when missing) equals the numeric value of language, and falls back to the
    ''' one with PE 1. When several nodes qualify for the same role, the last in list order
    ''' wins. For example, with language valued 2 and nodes at OE 0 with PE 1 and PE 2, the PE 2
    ''' node is returned. With only PE 1 present, that node is returned. With nothing at OE 0,
    ''' the result is Nothing.
    ''' </summary>
    Public Shared Function VJ(ByVal nodes As XmlNodeList, ByVal language As GF.FF, ByVal index As Integer) As XmlNode
        Dim defaultOrder As Integer, focalOrder As Integer, order As Integer, position As Integer, attributes As XmlAttributeCollection
        Dim item As XmlNode, focalNode As XmlNode, defaultNode As XmlNode
        item = Nothing : focalNode = Nothing : defaultNode = Nothing
        focalOrder = CInt(language)
        defaultOrder = 1
        For Each item In nodes
            attributes = item.Attributes
            position = DI(attributes, OE, 0)
            If position = index Then
                order = DI(attributes, PE, 1)
                If order = defaultOrder Then
                    defaultNode = item
                End If
                If order = focalOrder Then
                    focalNode = item
                End If
            End If
        Next
        ' A node matching language wins over the default even when it comes earlier in the
        ' list. When language itself has the value 1, both checks pick the same node.
        If focalNode IsNot Nothing Then
            Return focalNode
        Else
            Return defaultNode
        End If
    End Function

    ''' <summary>
    ''' Builds a list with one node per OE position, each chosen by VJ and imported deeply into
    ''' a new document loaded from EM.C(66321). Positions are tried from 0 to one less than the
    ''' node count, so OE values at or beyond that count are never reached, and positions with
    ''' no candidate are left out. For example, four nodes holding two languages for positions 0
    ''' and 1 give two nodes, since positions 2 and 3 find nothing. Each position rescans the
    ''' whole list.
    ''' </summary>
    Public Shared Function WJ(ByVal nodes As XmlNodeList, ByVal language As GF.FF) As XmlNodeList
        Dim index As Integer, count As Integer, document As XmlDocument, fragment As XmlDocumentFragment, selected As XmlNode, imported As XmlNode
        document = New XmlDocument
        document.LoadXml(EM.C(66321))
        fragment = document.CreateDocumentFragment
        If nodes IsNot Nothing Then
            count = nodes.Count
            If count > 0 Then
                For index = 1 To count
                    selected = VJ(nodes, language, index - 1)
                    If selected IsNot Nothing Then
                        imported = document.ImportNode(selected, True)
                        document.DocumentElement.AppendChild(imported)
                    End If
                Next
            End If
        End If
        Return document.FirstChild.ChildNodes
    End Function

    ''' <summary>
    ''' Returns the node VJ chooses for position 0, or Nothing when no node has OE 0 with a PE
    ''' equal to language or to 1.
    ''' </summary>
    Public Shared Function XJ(ByVal nodes As XmlNodeList, ByVal language As GF.FF) As XmlNode
        Dim result As XmlNode
        result = VJ(nodes, language, 0)
        Return result
    End Function

    ''' <summary>
    ''' Like WJ, but returns Nothing when fewer than two positions produced a node, so callers
    ''' get either at least two nodes or Nothing, never an empty or single-item list.
    ''' </summary>
    Public Shared Function YJ(ByVal nodes As XmlNodeList, ByVal language As GF.FF) As XmlNodeList
        Dim result As XmlNodeList
        result = WJ(nodes, language)
        If result.Count < 2 Then
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same wrapper as RJ: innerXml is placed between an opening and a closing tag named
    ''' tagName and parsed. The methods above call it with EM.C(747) as tagName and then take
    ''' DocumentElement.FirstChild, the first node of innerXml. Malformed innerXml makes LoadXml
    ''' throw XmlException.
    ''' </summary>
    Public Shared Function ZJ(ByVal tagName As String, ByVal innerXml As String) As XmlDocument
        Dim xmlString As String, document As XmlDocument
        xmlString = EM.C(66399) & tagName & EM.C(68617) & innerXml & EM.C(68624) & tagName & EM.C(21002)
        '** opening the document
        document = New XmlDocument
        document.LoadXml(xmlString)
        Return document
    End Function

    ''' <summary>
    ''' Builds element text from tagName and value with no parsing. value is inserted as given,
    ''' so markup characters in it become part of the result. Unlike RJ and ZJ, it returns a
    ''' string, not a document.
    ''' </summary>
    Public Shared Function AK(ByVal tagName As String, ByVal value As String) As String
        Dim result As String
        result = EM.C(66399) & tagName & EM.C(21002) & value & EM.C(68624) & tagName & EM.C(21002)
        Return result
    End Function

    ''' <summary>
    ''' Looks up key in text split into parts on ';'. The first part whose trimmed text starts
    ''' with key followed at once by EM.C(8450) wins, and the text from one character past where
    ''' the first EM.C(8450) begins is returned trimmed. With a one-character separator, the
    ''' part "size", separator, " 12 " and key "size" give "12". The key "si" does not match
    ''' that part, because the separator must follow the key directly. With no match,
    ''' defaultValue is returned untrimmed.
    ''' </summary>
    Public Shared Function [BK](ByVal text As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim parts As String(), value As String, part As String
        value = defaultValue

        parts = text.Split(";"c)
        For Each part In parts
            If part.Trim.StartsWith(key & EM.C(8450)) Then
                value = part.Trim()
                value = value.Substring(value.IndexOf(EM.C(8450)) + 1)
                Return value.Trim
            End If
        Next
        Return value
    End Function

    ''' <summary>
    ''' Kinds of slide data named by field 4 of a slide-show command, read by KE.LoadSlideShow.
    ''' </summary>
    Public Const cSLIDE_SHOW_DATA_TYPE_NONE As String = "0"
    Public Const cSLIDE_SHOW_DATA_TYPE_GROUP As String = "1"
    Public Const cSLIDE_SHOW_DATA_TYPE_DIR As String = "2"
    Public Const cSLIDE_SHOW_DATA_TYPE_DETAILS As String = "3"
    Public Const cSLIDE_SHOW_DATA_TYPE_ALL_CONSTULTS As String = "4"

    ''' <summary>
    ''' One slide per file of the folder, in name order: slide n loads file n into the control
    ''' named idConst.
    ''' </summary>
    Public Shared Function GetSlideShowByDirName(ByVal idConst As String, ByVal dirName As String) As String
        Dim files As String() = IO.Directory.GetFiles(dirName)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)
        Return BuildSlideShow(idConst, files)
    End Function

    ''' <summary>
    ''' No slide groups are kept in this program, so the show has no slides.
    ''' </summary>
    Public Shared Function GetSlideShowByGroupId(ByVal idConst As String, ByVal groupId As String) As String
        Return BuildSlideShow(idConst, New String() {})
    End Function

    ''' <summary>
    ''' No slide details are kept in this program, so the show has no slides.
    ''' </summary>
    Public Shared Function GetSlideShowByDetails(ByVal idConst As String, ByVal detailsType As String, ByVal detailsSubType As String) As String
        Return BuildSlideShow(idConst, New String() {})
    End Function

    ''' <summary>
    ''' No slide data is kept in this program, so the show has no slides.
    ''' </summary>
    Public Shared Function GetAllSlideShowData(ByVal idConst As String) As String
        Return BuildSlideShow(idConst, New String() {})
    End Function

    ''' <summary>
    ''' The slide show as one action element (XB) for the control named idConst (KF): each slide
    ''' is a load-file command line, and loop lines separate the slides, so NE runs segment n - 1
    ''' for slide n.
    ''' </summary>
    Private Shared Function BuildSlideShow(ByVal idConst As String, ByVal slideFiles As String()) As String
        Dim lines As New List(Of String)
        For Each slideFile As String In slideFiles
            If lines.Count > 0 Then lines.Add(EM.C(705))
            lines.Add(EM.C(22250) & EM.C(15742) & slideFile)
        Next
        Dim doc As New XmlDocument()
        Dim action As XmlElement = doc.CreateElement(XB)
        action.SetAttribute(KF, idConst)
        action.InnerText = String.Join(EM.C(9740), lines)
        doc.AppendChild(action)
        Return doc.OuterXml
    End Function
End Class
