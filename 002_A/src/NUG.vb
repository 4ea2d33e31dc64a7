Option Strict Off
Option Explicit On 

Imports System.Xml
''' <summary>
''' Holds a 16-bit feature flag set and a mode flag in shared state, answers licence questions by
''' asking EG for its state and its CH record, and trims an XML item catalogue to what the loaded
''' upgrades allow.
''' </summary>
Public Class UG

    ''' <summary>
    ''' Each member's ordinal is a bit index into flags, counting from A = 0 to AB = 15, so the 16
    ''' members fill flagCount exactly.
    ''' </summary>
    Public Enum RG
        A
        C
        D
        E
        I
        J
        M
        N
        O
        S
        U
        V
        W
        Y
        Z
        AB
    End Enum
    ''' <summary>
    ''' flagCount sets the width of flags, and M and N use it as the bit count for conversion, so
    ''' changing it changes the integer range they handle.
    ''' </summary>
    Private Shared flagCount As Integer = 16
    ''' <summary>
    ''' All bits start False. J, M and O read and write this one shared array, and V turns three of
    ''' its bits on.
    ''' </summary>
    Private Shared flags As New BitArray(flagCount, False)
    
    ''' <summary>
    ''' Fixed base date that HB offsets from.
    ''' </summary>
    Public Shared Function I() As Date
        Dim startDate As New Date(2004, 1, 1)
        Return startDate
    End Function

    ''' <summary>
    ''' Starts True and keeps that value until V recomputes it; S reports it.
    ''' </summary>
    Private Shared settingEnabled As Boolean = True
    ''' <summary>
    ''' Written only through U(Boolean); the first call to U() overwrites whatever was set before
    ''' it.
    ''' </summary>
    Private Shared modeFlag As Boolean = False

    Public Enum SG
        A
        C
        D
        E
        I
        J
        M
    End Enum
    
    ''' <summary>
    ''' W always returns D from this set.
    ''' </summary>
    Public Enum TG
        A
        C
        D
        E
    End Enum

    ''' <summary>
    ''' Stores C at the bit whose index is the enum ordinal; for example RG.J is ordinal 5.
    ''' </summary>
    Public Shared Sub J(ByVal A As RG, ByVal C As Boolean)
        Dim index As Integer
        index = A
        flags.Set(index, C)
    End Sub
    ''' <summary>
    ''' Loads all 16 flags from an integer. Its binary text is left-padded to 16 characters and read
    ''' from the right, so bit index 0 is the least significant bit; for example 5 gives "101",
    ''' which sets indices 0 and 2. A digit counts as set only when it equals er9867.
    ''' </summary>
    Public Shared Sub M(ByVal A As Integer)
        Dim bits, digit As String
        Dim isSet As Boolean
        Dim last, index As Integer
        Dim position As Integer
        bits = Convert.ToString(A, 2)
        bits = bits.PadLeft(flagCount, "0")
        last = flagCount - 1
        For index = 0 To last
            position = last - index
            digit = bits.Substring(position, 1)
            isSet = String.Compare(digit, er9867) = 0
            flags.Set(index, isSet)
        Next
    End Sub

    ''' <summary>
    ''' Inverse of M: it sums 2^index for every set bit, so after M(5) it returns 5. After V has
    ''' run, bits 5, 6 and 7 alone add 224.
    ''' </summary>
    Public Shared Function N() As Integer
        Dim index, total, last As Integer
        last = flagCount - 1
        For index = 0 To last
            If flags.Get(index) Then
                ' 2 ^ index yields a Double, which Option Strict Off converts back to Integer
                ' implicitly.
                total += 2 ^ index
            End If
        Next
        Return total
    End Function

    ''' <summary>
    ''' Reads the bit at the enum's ordinal.
    ''' </summary>
    Public Shared Function O(ByVal A As RG) As Boolean
        Return flags.Get(A)
    End Function


    Public Shared Function S() As Boolean
        Return settingEnabled
    End Function

    ''' <summary>
    ''' The Static firstCall makes the setting lookup run only once. The mode is on unless the
    ''' trimmed, lower-cased value from MG.GetAppSetting equals Er5360, and FG.AF(Er21545) forces it on either
    ''' way. Later calls return the cached modeFlag, including any change made through U(Boolean).
    ''' </summary>
    Public Shared Function U() As Boolean
        Static firstCall As Boolean = True
        Dim value As String
        If firstCall Then
            firstCall = False
            value = MG.GetAppSetting(Er10556, Er5360)
            UG.U(String.Compare(value.Trim.ToLower, Er5360) <> 0)
            If FG.AF(Er21545) Then
                UG.U(True)
            End If
        End If
        Return modeFlag
    End Function
    Public Shared Sub U(ByVal A As Boolean)
        modeFlag = A
    End Sub

    ''' <summary>
    ''' Recomputes settingEnabled from MG.GetAppSetting(Er10615, Er53346) in the same way U() does. It then
    ''' always turns on flags N, M and J (ordinals 7, 6 and 5), whatever that setting is.
    ''' </summary>
    Public Shared Sub V()
        Dim value As String
        value = MG.GetAppSetting(Er10615, Er53346)
        settingEnabled = String.Compare(value.Trim.ToLower, Er5360) <> 0
        UG.J(RG.N, True)
        UG.J(RG.M, True)
        UG.J(RG.J, True)
    End Sub

    ''' <summary>
    ''' The initial A is overwritten straight away, so the result is always TG.D.
    ''' </summary>
    Public Shared Function W() As TG
        Dim result As TG = TG.A
        result = TG.D
        Return result
    End Function
    ''' <summary>
    ''' Returns SG.A when YF.D.DB accepts A.TB and SG.I otherwise; result and current have no effect
    ''' on the outcome.
    ''' </summary>
    Public Shared Function Y(ByVal A As GC) As SG
        Dim result As SG = SG.D
        Dim current As FG = FG.A
        If YF.D.Contains(A.TB) Then
            Return SG.A
        End If
        Return SG.I
    End Function

    ''' <summary>
    ''' True exactly when Y reports SG.A.
    ''' </summary>
    Public Shared Function Z(ByVal A As GC) As Boolean
        Dim state As SG
        state = UG.Y(A)
        Return state = SG.A
    End Function

    ''' <summary>
    ''' Edits the passed document in place and returns the root's OuterXml. The passes must run in
    ''' this order. Flagged items go first, then items whose upgrades are not licensed. Only then
    ''' are groups left with no items removed. Surviving items get their status attributes next, and
    ''' slot letters are handed out last so numbering has no gaps. Each step selects its nodes again
    ''' so it sees only what earlier steps kept.
    ''' </summary>
    Public Shared Function AB(ByVal A As XmlDocument) As String
        Dim root As XmlElement
        Dim nodes As XmlNodeList
        Dim node As XmlNode
        root = A.DocumentElement
        ' Selects the item nodes matched by the composed path that involves the OH.SC name, and
        ' deletes them all.
        nodes = root.SelectNodes(Er21550 & OH.I & Er21557 & OH.SC & Er21562)
        RemoveNodes(nodes)

        nodes = root.SelectNodes(Er21550 & OH.I)
        FilterUpgradeNodes(nodes)

        nodes = root.SelectNodes(Er21550 & OH.E)
        RemoveEmptyGroups(nodes)

        nodes = root.SelectNodes(Er21550 & OH.I)
        UpdateItems(nodes)

        nodes = root.SelectNodes(Er21550 & OH.E)
        AssignSlots(nodes)

        ' The document must contain this node; if SelectSingleNode finds none, SetRootAttribute
        ' receives Nothing and its SetAttribute call fails.
        node = root.SelectSingleNode(Er21550 & OH.D)
        SetRootAttribute(node)

        Return A.DocumentElement.OuterXml
    End Function

    ''' <summary>
    ''' Walks the list from last to first and detaches each node from its own parent. An empty list
    ''' does nothing.
    ''' </summary>
    Private Shared Sub RemoveNodes(ByRef A As XmlNodeList)
        Dim parent, item As XmlNode
        Dim index As Integer
        For index = A.Count - 1 To 0 Step -1
            item = A.Item(index)
            parent = item.ParentNode
            parent.RemoveChild(item)
        Next
    End Sub
    ''' <summary>
    ''' Keeps or removes each item according to VG.U. The upgrade id comes from OH.WC, defaulting to
    ''' -1. Each OH.UB child names one control-bit index in its OH.XC attribute, collected into
    ''' required, which is cleared for every item. For example, id -1 with children 2 and 5 survives
    ''' only if control bit 2 or 5 is set. Kept items get OH.BD set to OH.EI(True).
    ''' </summary>
    Private Shared Sub FilterUpgradeNodes(ByRef A As XmlNodeList)
        Dim element As XmlElement
        Dim parent, node As XmlNode
        Dim index As Integer
        Dim required As System.Collections.BitArray
        Dim upgradeId As Integer
        ' Sized to VG.A (12), so a child index of 12 or more makes BitArray.Set throw.
        required = New Collections.BitArray(VG.A, False)
        Dim available As Boolean
        For index = A.Count - 1 To 0 Step -1
            node = A.Item(index)
            parent = node.ParentNode
            upgradeId = OH.DI(node.Attributes, OH.WC, -1)
            ' now test for upgrade requirements
            Dim children As XmlNodeList
            Dim child As XmlNode
            Dim text As String
            Dim bit As Integer
            children = node.SelectNodes(OH.UB)
            required.SetAll(False)
            For Each child In children
                text = OH.FI(child.Attributes, OH.XC, "", False)
                ' Throws on empty or non-numeric text, because the default passed to OH.FI is "".
                bit = Integer.Parse(text)
                required.Set(bit, True)
            Next
            available = VG.U(upgradeId, required)
            If available Then
                element = node
                text = OH.EI(True)
                element.SetAttribute(OH.BD, text)
            Else
                parent.RemoveChild(node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes any group that has no item children left after filtering; the relative path OH.I
    ''' looks only beneath the group itself.
    ''' </summary>
    Private Shared Sub RemoveEmptyGroups(ByRef A As XmlNodeList)
        Dim node, parent As XmlNode
        Dim items As XmlNodeList
        Dim index As Integer
        For index = A.Count - 1 To 0 Step -1
            node = A.Item(index)
            parent = node.ParentNode
            items = node.SelectNodes(OH.I)
            If items.Count <= 0 Then
                parent.RemoveChild(node)
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each item, moves OH.SC to OH.CD (default OH.EI(False)) and OH.TC to OH.ZC (default
    ''' OH.EI(True)). It reads both back as booleans and writes "T" or "F" flags. isValid and
    ''' isAvailable always end up True here, so OH.UC is "T" only when the item is enabled, shown
    ''' and its file exists. For example, if the file is missing, OH.UC is "F".
    ''' </summary>
    Private Shared Sub UpdateItems(ByRef A As XmlNodeList)
        Dim index As Integer
        Dim isEnabled As Boolean
        Dim isShown As Boolean
        Dim isValid As Boolean
        Dim fileExists As Boolean
        Dim result As Boolean
        Dim last As Integer
        Dim element As XmlElement
        Dim node As XmlNode
        Dim value As String
        Dim isAvailable As Boolean
        Dim fileName, folder As String
        ' The folder is joined directly to the file name and er7715 with no separator added.
        folder = Telsavex.mc.mcGlobals.cmcFiles.ED()
        last = A.Count - 1
        For index = 0 To last
            node = A.Item(index)
            element = node
            isAvailable = True
            value = OH.EI(False)
            If element.HasAttribute(OH.SC) Then
                value = element.GetAttribute(OH.SC)
            End If
            element.RemoveAttribute(OH.SC)
            element.SetAttribute(OH.CD, value)
            isEnabled = OH.EI(value)
            value = OH.EI(True)
            If element.HasAttribute(OH.TC) Then
                value = element.GetAttribute(OH.TC)
            End If
            element.RemoveAttribute(OH.TC)
            element.SetAttribute(OH.ZC, value)
            isShown = OH.EI(value)

            value = ""
            If element.HasAttribute(OH.RC) Then
                value = element.GetAttribute(OH.RC)
            End If

            Dim modified As Date
            modified = MG.DateFromYyMmDd(value)

            isValid = False
            isValid = True
            ' ToString.ToUpper.Substring(0, 1) turns True or False into "T" or "F"; the same idiom
            ' is used for OH.AD and OH.UC.
            element.SetAttribute(OH.YC, isValid.ToString.ToUpper.Substring(0, 1))
            fileExists = False
            fileName = element.GetAttribute(OH.DC)
            fileExists = IO.File.Exists(folder & fileName & er7715)
            element.SetAttribute(OH.AD, fileExists.ToString.ToUpper.Substring(0, 1))

            result = False
            result = isEnabled
            result = result And isAvailable
            result = result And isShown
            result = result And fileExists
            result = result And isValid
            element.SetAttribute(OH.UC, result.ToString.ToUpper.Substring(0, 1))
        Next
    End Sub

    ''' <summary>
    ''' Labels the surviving groups by position with Chr(65 + index), so index 0 gets "A" and index
    ''' 25 gets "Z". The test index &lt; 26 stops at "Z", and groups from 26 onward
    ''' share er10188. Items get their group's label plus a 1-based position, so the second item of
    ''' the first group is "A2".
    ''' </summary>
    Private Shared Sub AssignSlots(ByRef A As XmlNodeList)
        Dim index As Integer
        Dim children As XmlNodeList
        Dim element As XmlElement
        Dim node As XmlNode
        Dim slotName, slot As String
        Dim number, childIndex As Integer
        For index = 0 To A.Count - 1
            node = A.Item(index)
            element = node
            If index < 26 Then
                slot = Chr(64 + index + 1)
            Else : slot = er10188
            End If
            element.SetAttribute(OH.XG, slot)
            children = node.SelectNodes(OH.I)
            For childIndex = 0 To children.Count - 1
                node = children.Item(childIndex)
                element = node
                number = childIndex + 1
                slotName = slot & number.ToString
                element.SetAttribute(OH.XG, slotName)
            Next
        Next
    End Sub
    
    ''' <summary>
    ''' Stamps OH.JC = OH.MC on the node found by the OH.D path.
    ''' </summary>
    Private Shared Sub SetRootAttribute(ByRef A As XmlNode)
        Dim element As XmlElement = A
        Dim value As String = ""
        value = OH.MC
        element.SetAttribute(OH.JC, value)
    End Sub

    ''' <summary>
    ''' Returns I() moved by C days when A is 1; for example HB(1, 30) is 30 days after I(). Any
    ''' other A returns I() unchanged.
    ''' </summary>
    Public Shared Function HB(ByVal A As Integer, ByVal C As Integer) As Date
        Dim result As Date
        result = I()
        If A = 1 Then
            result = result.AddDays(C)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Follows the pattern shared by the methods below it. Only when EG.E() reports DG.D is the CH
    ''' record from EG.D() consulted; other states give the default value. In this method that means
    ''' MF or False.
    ''' </summary>
    Public Shared Function IB() As Boolean
        Dim result As Boolean = False
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH
                info = EG.D()
                result = info.MF()
                Exit Select
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Every branch leaves result False, so this always returns False.
    ''' </summary>
    Public Shared Function JB() As Boolean
        Dim result As Boolean = False
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Exit Select
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Returns PE of the current record in state DG.D and "" otherwise; state C reaches "" by
    ''' leaving the Select.
    ''' </summary>
    Public Shared Function KB() As String
        Dim info As CH
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                info = EG.D()
                Return info.PE()
            Case Else
                Return ""
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Same as KB, but passes A through to RE.
    ''' </summary>
    Public Shared Function LB(ByVal A As Integer) As String
        Dim info As CH
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                info = EG.D()
                Return info.RE(A)
            Case Else
                Return ""
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Caps A at C and treats a date exactly one day before C as C. For example, with C on day 11,
    ''' A on day 12 or day 10 gives day 11, and A on day 5 stays day 5. An empty (default) C returns
    ''' A unchanged.
    ''' </summary>
    Private Shared Function AdjustDate(ByVal A As Date, ByVal C As Date) As Date
        If C = Nothing Then
            Return A
        End If
        If A > C Then
            Return C
        End If
        If A.AddDays(1) = C Then
            Return C
        End If
        Return A
    End Function
    ''' <summary>
    ''' Builds licence summary text. In state DG.D it prefers the record's GF text, and falls back
    ''' to firstLabel plus the VE date when GF is empty. The FF date follows after er9740, capped by
    ''' AdjustDate so it never shows later than the VE date. Dates use format Er21654 in culture
    ''' Er21627, created with user overrides off so local settings do not change the output.
    ''' </summary>
    Public Shared Function NB() As String
        Dim result, firstLabel, secondLabel As String
        result = ""

        firstLabel = Er21593
        secondLabel = Er21610
        Dim culture As New Globalization.CultureInfo(Er21627, False)
        Dim text As String
        Dim firstDate, secondDate As Date
        Dim info As CH
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                info = EG.D()
                text = info.GF()
                firstDate = info.VE()
                If text.Length > 0 Then
                    result &= Environment.NewLine & text
                ElseIf firstDate <> Nothing Then
                    result &= Environment.NewLine & firstLabel & firstDate.ToString(Er21654, culture)
                End If
                secondDate = info.FF()
                If secondDate <> Nothing Then
                    If firstDate <> Nothing Then
                        secondDate = AdjustDate(secondDate, firstDate)
                    End If
                    result &= er9740 & secondLabel & secondDate.ToString(Er21654, culture)
                End If
                Return result
            Case Else
                Return result
        End Select
        Return result
    End Function

    ''' <summary>
    ''' KF in state DG.D, otherwise False; PB does the same with JF.
    ''' </summary>
    Public Shared Function OB() As Boolean
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH = EG.D()
                Return info.KF
            Case Else
                Return False
        End Select
        Return False
    End Function

    Public Shared Function PB() As Boolean
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH = EG.D()
                Return info.JF
            Case Else
                Return False
        End Select
        Return False
    End Function
    
    ''' <summary>
    ''' Returns the record's OE id URL-encoded with HttpUtility.UrlEncode, and "" outside state
    ''' DG.D.
    ''' </summary>
    Public Shared Function QB() As String
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH = EG.D()
                Dim sId As String = info.OE
                sId = System.Web.HttpUtility.UrlEncode(sId)
                Return sId
            Case Else
                Return ""
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Cuts the encoded id to 10 characters and inserts er705 after the third. For example,
    ''' "ABCDEFGHIJKL" becomes "ABC" &amp; er705 &amp; "DEFGHIJ". An id of three characters or fewer
    ''' comes back unchanged.
    ''' </summary>
    Public Shared Function RB() As String
        Dim text As String
        Dim length As Integer
        text = UG.QB()
        length = 10
        If text.Length > length Then
            text = text.Substring(0, length)
        End If
        length = 3
        If text.Length <= length Then
            Return text
        End If
        Return text.Substring(0, length) & er705 & text.Substring(length)
    End Function

    Public Shared Function SB() As String
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH = EG.D()
                Return info.SE
            Case Else
                Return ""
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Calls LF on the record in state DG.D; in any other state it does nothing.
    ''' </summary>
    Public Shared Sub TB()
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                Dim info As CH = EG.D()
                Call info.LF()
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Parses the first character as hex, so "B7" gives 11; an empty or non-hex first character
    ''' throws.
    ''' </summary>
    Public Shared Function UB(ByVal A As String) As Integer
        Return Integer.Parse(A.Substring(0, 1), Globalization.NumberStyles.HexNumber)
    End Function

    ''' <summary>
    ''' Four characters: parses characters 1–3 as hex, so "0ABC" gives 2748. Eight characters: adds
    ''' characters 5–7 only when characters 4–7, upper-cased, differ from Er21678 and character 4
    ''' equals er9867. With digits ABC and 123 that gives ABC123 = 11256099. Any other length parses
    ''' Er21669.
    ''' </summary>
    Public Shared Function VB(ByVal A As String) As Integer
        Dim hexText As String = Er21669
        If A.Length = 4 Then
            hexText = A.Substring(1, 3)
        Else

            If A.Length = 8 Then
                Dim differs, matches As Boolean
                differs = String.Compare(A.Substring(4, 4).ToUpper, Er21678) <> 0
                matches = String.Compare(A.Substring(4, 1), er9867) = 0
                If (differs And matches) Then
                    hexText = A.Substring(1, 3) & A.Substring(5, 3)
                Else
                    hexText = A.Substring(1, 3)
                End If
            End If
        End If
        Return Integer.Parse(hexText, Globalization.NumberStyles.HexNumber)
    End Function

End Class

''' <summary>
''' Holds the licence code decoded into 12 control bits and bitCount + 1 upgrade bits, and answers
''' upgrade checks and description text from them.
''' </summary>
Public Class VG
    ''' <summary>
    ''' Sizes the control-bit array here and the required array in UG.FilterUpgradeNodes.
    ''' </summary>
    Public Const A As Integer = 12
    Private Shared bitCount As Integer
    Private Shared controlBits As BitArray = Nothing
    Private Shared upgradeBits As BitArray = Nothing

    ''' <summary>
    ''' Loads only in state DG.D. It tries the code held by the CH record first and falls back to
    ''' the licence file when that yields nothing. In other states the arrays stay unset.
    ''' </summary>
    Public Shared Sub I()
        'get upgrades
        Dim loaded As Boolean = True
        Select Case EG.E()
            Case EG.DG.C
                Exit Select
            Case EG.DG.D
                loaded = N()
                If loaded Then
                Else
                    loaded = M()
                End If
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Marks every control bit and all 105 upgrade slots as set, with bitCount 104.
    ''' </summary>
    Private Shared Function J() As Boolean
        Dim result As Boolean = True
        bitCount = 104
        controlBits = New BitArray(VG.A, True)
        upgradeBits = New BitArray(bitCount + 1, True)
        Return result
    End Function

    Private Shared Function M() As Boolean
        Dim result As Boolean
        Dim code As String
        code = Y()
        result = O(code)
        Return result
    End Function

    Private Shared Function N() As Boolean
        Dim result As Boolean = False
        Dim code As String
        Dim info As CH
        info = EG.D()
        code = info.ME()
        If code Is Nothing Then
            result = False
            Return result
        End If
        If code.Length = 0 Then
            result = False
            Return result
        End If
        Dim position As Integer
        Try
            position = code.IndexOf(er21698)
            code = code.Substring(position + 1)
            position = code.IndexOf(er8447)
            code = code.Substring(0, position)
            code = code.Replace(Er15836, "")
        Catch ex As Exception
            Dim title, message As String
            title = Er6409
            message = Er21704 & ex.ToString
            Dim answer As DialogResult
            answer = MessageBox.Show(message, title)
            code = ""
        End Try
        result = O(code)
        Return result
    End Function

    ''' <summary>
    ''' Code layout: characters 0–2 are the control bits in hex, character 3 is skipped, characters
    ''' 4–5 give the upgrade bit count in hex, and the rest are upgrade bits in hex. An empty code
    ''' returns False and leaves the arrays untouched. A non-empty code shorter than six characters
    ''' makes Substring throw.
    ''' </summary>
    Private Shared Function O(ByVal A As String) As Boolean
        Dim isValid As Boolean = A.Length > 0
        If Not isValid Then
            Return isValid
        End If

        Dim countText, controlText As String
        controlText = A.Substring(0, 3)
        countText = A.Substring(4, 2)
        Dim upgradeText As String
        upgradeText = A.Substring(6)
        Dim number, control, index, digit, last As Integer
        Dim bits, binary, allBits, digitText As String
        number = Convert.ToInt32(er13510 & countText, 16)
        bitCount = number

        controlBits = New BitArray(VG.A, False)
        upgradeBits = New BitArray(bitCount + 1, False)
        Dim isSet As Boolean

        'set control bits
        control = Convert.ToInt32(er13510 & controlText, 16)
        bits = Convert.ToString(control, 2)
        '      to binary
        bits = bits.PadLeft(VG.A, "0")
        last = 11
        For index = 0 To last
            isSet = String.Compare(bits.Substring(index, 1), er9867) = 0
            controlBits.Set(index, isSet)
        Next

        ' Each hex digit becomes four bits, and the string is left-padded to bitCount so short
        ' codes fill the high indices. Index 0 is always False and indices 1 to bitCount follow
        ' the string left to right. For example, count "08" with digits "A5" gives "10100101",
        ' which sets 1, 3, 6 and 8. Extra bits past bitCount are ignored.
        allBits = ""
        last = upgradeText.Length - 1
        For index = 0 To last
            digitText = upgradeText.Substring(index, 1)
            digit = Convert.ToInt32(er13510 & digitText, 16)
            '      to int
            binary = Convert.ToString(digit, 2)
            '      to binary
            binary = binary.PadLeft(4, "0")
            allBits &= binary
            '      add to string
        Next
        allBits = allBits.PadLeft(bitCount, "0")
        last = bitCount
        upgradeBits.Set(0, False)
        For index = 1 To last
            isSet = String.Compare(allBits.Substring(index - 1, 1), er9867) = 0
            upgradeBits.Set(index, isSet)
        Next
        Return isValid
    End Function

    Public Shared Function S(ByVal A As Integer) As Boolean
        If controlBits Is Nothing Then
            Return False
        End If
        If A >= 0 And A <= VG.A Then
            Return controlBits.Get(A)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Ids from 0 to bitCount read the upgrade bit directly, and 0 is False after O. Other ids,
    ''' such as the default -1, pass when any index set in C also has its control bit set.
    ''' </summary>
    Public Shared Function U(ByVal A As Integer, ByVal C As BitArray) As Boolean
        If A >= 0 And A <= bitCount Then
            Return upgradeBits.Get(A)
        Else
            Dim found As Boolean = False
            Dim last As Integer
            last = C.Length - 1
            Dim index As Integer
            For index = 0 To last
                If C.Get(index) AndAlso S(index) Then
                    found = True
                End If
            Next
            Return found
        End If
    End Function

    ''' <summary>
    ''' Re-encodes the control bits with index 0 as the most significant bit, adding 2^(11 - index)
    ''' for each set bit, so "801" gives 2049 back. It formats the total with Er21730, left-padded
    ''' with zeros to three characters.
    ''' </summary>
    Public Shared Function V() As String
        Dim last As Integer
        Dim total As Integer
        Dim text As String
        total = 0
        last = controlBits.Length - 1
        For index As Integer = last To 0 Step -1
            If controlBits(index) Then
                total += 2 ^ (last - index)
            End If
        Next
        text = total.ToString(Er21730).PadLeft(3, "0")
        Return text
    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first er21698, cut at the first Er15836 unless that is at
    ''' position 0. Nothing gives an empty string.
    ''' </summary>
    Public Shared Function V(ByVal A As String) As String
        If A Is Nothing Then
            Return String.Empty
        End If

        Dim code As String
        Dim position As Integer
        position = A.IndexOf(er21698)
        code = A.Substring(position + 1)
        code = code.Trim()

        position = code.IndexOf(Er15836)
        If position > 0 Then
            code = code.Substring(0, position)
        End If
        Return code
    End Function

    ''' <summary>
    ''' When control bit 0 is set, returns only the name for index 0 under Er21738 and ignores other
    ''' bits. Otherwise it lists the names for set bits 1–11, skipping blank names. The header is
    ''' Er21742 when more than one name was listed and Er21738 for one; no names gives "".
    ''' </summary>
    Public Shared Function W() As String
        Dim count, last As Integer
        Dim current As FG = FG.A
        Dim text As String = ""
        Dim upgradeName As String

        If controlBits.Get(0) Then
            upgradeName = current.SE.U(0)
            text &= Er21734 & upgradeName & er9740
            text = Er21738 & text
            Return text
        End If

        Dim index As Integer
        last = 11
        count = 0
        For index = 1 To last
            If controlBits.Get(index) Then
                upgradeName = current.SE.U(index)
                If upgradeName IsNot Nothing Then
                    If upgradeName.Trim.Length > 0 Then
                        text &= Er21734 & upgradeName & er9740
                        count += 1
                    End If
                End If
            End If
        Next

        If text.Trim.Length > 0 Then
            If count > 1 Then
                text = Er21742 & text
            Else
                text = Er21738 & text
            End If
        End If
        Return text
    End Function

    ''' <summary>
    ''' Reads the first line of the file named by FD() &amp; YB and extracts the code as N does. A
    ''' missing file quietly gives "". Other failures, including an empty file where ReadLine
    ''' returns Nothing, show a message and also give "".
    ''' </summary>
    Private Shared Function Y() As String
        Dim code As String
        Dim fileName As String
        code = Telsavex.mc.mcGlobals.cmcFiles.FD()
        fileName = code & Telsavex.mc.mcGlobals.cmcFiles.YB
        code = ""

        Try
            Dim reader As IO.StreamReader
            Dim position, endPosition As Integer
            reader = New IO.StreamReader(fileName)
            code = reader.ReadLine
            reader.Close()

            position = code.IndexOf(er21698)
            code = code.Substring(position + 1)
            endPosition = code.IndexOf(er8447)
            code = code.Substring(0, endPosition)
            code = code.Replace(Er15836, "")
        Catch notFound As IO.FileNotFoundException
            code = ""
        Catch ex As Exception
            Dim title, message As String
            title = Er6409
            message = Er21743 & fileName & Er7802 & ex.ToString
            Dim answer As DialogResult
            answer = MessageBox.Show(message, title)
            code = ""
        End Try
        Return code
    End Function
End Class

Public Class XG
    ''' <summary>
    ''' patterns and replacements are parallel arrays of 63 entries each; entry i of one pairs with
    ''' entry i of the other.
    ''' </summary>
    Private Shared patterns As String() = {Er21756, Er21761, Er21766, Er21771, Er21776 _
            , Er21781, Er21786, Er21791, Er21796, Er21801 _
            , Er21806, Er21811, Er21816, Er21821, Er21826 _
            , Er21831, Er21836, Er21841, Er21846, Er21851 _
            , Er21856, Er21861, Er21866, Er21871, Er21876 _
            , Er21881, Er21886, Er21891, Er21896, Er21901 _
            , Er21906, Er21911, Er21916, Er21921, Er21926 _
            , Er21931, Er21936, Er21941, Er21946, Er21951 _
            , Er21956, Er21961, Er21966, Er21971, Er21976 _
            , Er21981, Er21986, Er21991, Er21996, Er22001 _
            , Er22006, Er22011, Er53802, Er53807, Er53812 _
            , Er53817, Er53822, Er53827, Er53832, Er53837 _
            , Er53842, Er53847, Er22016}
    ''' <summary>
    ''' C is replaced by D (a newline) before any pair runs, so C's own entry at the end of patterns
    ''' matches only copies that earlier replacements inserted.
    ''' </summary>
    Public Shared C As String = Er22016
    Public Shared D As String = Environment.NewLine
    Private Shared replacements As String() = {Er22019, Er22032, Er22041, Er22062, Er22089 _
            , Er22104, Er22125, Er22140, Er22161, Er22174 _
            , Er22193, Er22214, Er16322, Er22243, Er22258 _
            , Er22291, Er22300, Er22311, Er22318, Er22335 _
            , Er22366, Er22387, Er22396, Er22401, Er22410 _
            , Er22415, Er22420, Er22439, Er22448, Er22461 _
            , Er22468, Er22475, Er22482, Er22495, Er22514 _
            , Er22549, Er22588, Er22613, Er22640, Er22657 _
            , Er22682, Er22713, Er21734, Er21734, Er21734 _
            , Er21734, Er21734, Er21734, Er21734, Er22774 _
            , Er22774, Er22774, Er22774, Er22774, Er22774 _
            , Er22774, Er22774, Er22774, Er22774, Er22774 _
            , Er22774, Er22774, Er22795 _
            }

    ''' <summary>
    ''' Immutable find/replace pair: D is the text to find and E its replacement.
    ''' </summary>
    Public Structure WG
        Public Sub New(ByVal A As String, ByVal C As String)
            Me.findText = A
            Me.replaceText = C
        End Sub
        Public ReadOnly Property D() As String
            Get
                Return Me.findText
            End Get
        End Property
        Private findText As String

        Public ReadOnly Property E() As String
            Get
                Return Me.replaceText
            End Get
        End Property
        Private replaceText As String
    End Structure

    ''' <summary>
    ''' Built on the first call to M and reused afterwards.
    ''' </summary>
    Private Shared pairs As ArrayList = Nothing

    ''' <summary>
    ''' Loops over the length of patterns, so replacements must have at least as many entries.
    ''' </summary>
    Private Shared Sub BuildPairs()
        Dim index As Integer
        Dim pair As WG
        Dim last As Integer
        last = patterns.Length - 1
        pairs = New ArrayList
        For index = 0 To last
            pair = New WG(patterns(index), replacements(index))
            pairs.Add(pair)
        Next
    End Sub

    ''' <summary>
    ''' Nothing gives "". Pairs are applied one after another in array order, each with
    ''' case-sensitive String.Replace. A later pattern can therefore rewrite text an earlier
    ''' replacement inserted, and reordering the arrays changes the output.
    ''' </summary>
    Public Shared Function M(ByVal A As String) As String
        Dim pair As WG
        Dim index As Integer
        If A Is Nothing Then
            Return ""
        End If

        Static firstCall As Boolean = True
        If firstCall Then
            firstCall = False
            BuildPairs()
        End If

        A = A.Replace(XG.C, XG.D)
        Dim last As Integer
        last = pairs.Count - 1
        For index = 0 To last
            pair = pairs.Item(index)

            A = A.Replace(pair.D, pair.E)
        Next
        Return A
    End Function

End Class
