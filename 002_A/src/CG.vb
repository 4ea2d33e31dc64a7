Imports System.Xml

Public Class CG

    Private m_entries As System.Collections.DictionaryEntry() = Nothing
    Private m_mappings As System.Collections.DictionaryEntry() = Nothing

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Looks for a file with the same path as fileName but a different extension. Only when that
    ''' file exists does it derive a second path, load the list through GG.W and fill the tables.
    ''' When it is absent, nothing changes and the tables keep their previous contents. I, N and O
    ''' read .Length on the tables, so they need D to have loaded a list first.
    ''' </summary>
    Public Sub D(ByVal fileName As String)
        Dim sourceFile As String
        Dim listDoc As XmlDocument
        Dim msgTitle As String
        Dim msgText As String
        Dim listName As String

        ' ChangeExtension replaces whatever extension fileName has, or adds one, so the existence
        ' check is made on a sibling file rather than on fileName itself.
        Dim listFile As String = System.IO.Path.ChangeExtension(fileName, EM.C(14210))

        If System.IO.File.Exists(listFile) Then

            ' Existence of listFile only gates the load; the document actually passed to GG.W is a
            ' third path with the same base name.
            sourceFile = System.IO.Path.ChangeExtension(listFile, EM.C(9724))
            listName = System.IO.Path.GetFileNameWithoutExtension(fileName)

            ' listName is lower-cased before it is passed, so document names that differ only in
            ' case give GG.W the same argument.
            listDoc = GG.W(sourceFile, listName.ToLower)
            ' A Nothing result from GG.W is the only failure handled here. The user sees a modal
            ' message and the tables stay as they were.
            If listDoc IsNot Nothing Then
                LoadEntries(listDoc)
                listDoc = Nothing
            Else
                msgTitle = EM.C(39597)
                msgText = EM.C(9745) + GG.J() + EM.C(9740)

                Dim msgForm As New AF
                msgForm.ShowMessage(msgTitle, msgText)
                ' The dialog is widened to 600 and disposed as soon as ShowDialog returns; its
                ' result is not used further.
                msgForm.Width = 600
                Dim result As DialogResult = msgForm.ShowDialog()
                msgForm.Dispose()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Fills both tables in one pass. m_entries is sized from the count of entry nodes under the
    ''' root, and m_mappings from one query over the whole document. The per-entry queries in the
    ''' loop must find the same nodes in total, or SetValue runs past the end or leaves empty slots.
    ''' With no entries, lastEntry is -1, ReDim gives an empty array and the loop does not run.
    ''' </summary>
    Private Sub LoadEntries(ByVal listDoc As XmlDocument)
        Dim lastEntry As Integer
        Dim mapIndex As Integer
        Dim lastMapping As Integer
        Dim root As XmlNode
        Dim valueNode As XmlNode
        Dim entryNode As XmlNode
        Dim entryNodes As XmlNodeList

        Dim name As String
        Dim entry As DictionaryEntry
        Dim mapping As DictionaryEntry
        Dim itemNodes As XmlNodeList

        root = listDoc.DocumentElement
        entryNodes = root.SelectNodes(OH.OB)
        itemNodes = root.SelectNodes(OH.OB & EM.C(39646) & OH.PB)

        lastEntry = entryNodes.Count - 1
        ' ReDim takes an upper bound, so the array holds exactly Count elements; a Count of 0
        ' gives bound -1 and an empty array.
        ReDim Me.m_entries(lastEntry)

        lastMapping = itemNodes.Count - 1
        ReDim Me.m_mappings(lastMapping)

        ' mapIndex is shared across all entries and not reset per entry. Entry 0's values take the
        ' first slots, then entry 1's, in document order.
        mapIndex = 0
        For entryIndex As Integer = 0 To lastEntry


            entryNode = entryNodes.Item(entryIndex)
            ' The name is a fixed prefix plus the index padded to three digits, so index 5 gives
            ' "005" and index 42 gives "042". Past 999 the padding adds nothing, but names stay
            ' unique because indexes are.
            name = EM.C(39649) & entryIndex.ToString.PadLeft(3, "0"c)
            entry.Key = name
            ' DictionaryEntry is a structure, so reusing the same variable each pass and storing
            ' it with SetValue leaves a separate copy in each slot.
            entry.Value = entryNode.OuterXml.Trim

            Me.m_entries.SetValue(entry, entryIndex)

            ' setup value to index mappings
            ' this gets the list item values from a prescribed xml format
            itemNodes = entryNode.SelectNodes(EM.C(39672) & OH.PB)
            For Each valueNode In itemNodes

                ' InnerText is stored untrimmed. The same value text in two entries gives two
                ' mappings, and both are kept.
                mapping.Key = valueNode.InnerText
                mapping.Value = name
                Me.m_mappings.SetValue(mapping, mapIndex)
                mapIndex += 1 ' the one single mapping table index.
            Next

        Next


    End Sub

    ''' <summary>
    ''' Builds three formatted lines per entry, for title, description and words, each from the
    ''' entry's generated key with a suffix and a value. Each entry is re-parsed from its stored XML
    ''' on every call. An empty table gives an empty string.
    ''' </summary>
    Public Function I() As String
        Dim entry As DictionaryEntry
        Dim key As String
        Dim code As String
        Dim lastEntry As Integer
        Dim lineFormat As String
        Dim sb As New System.Text.StringBuilder
        Dim entryNode As XmlNode = Nothing
        Dim valNode As XmlNode
        Dim description As String
        Dim title As String
        Dim words As String
        Dim valNodes As XmlNodeList

        lineFormat = EM.C(39677)

        lastEntry = Me.m_entries.Length - 1

        For index As Integer = 0 To lastEntry

            entry = CType(Me.m_entries.GetValue(index), DictionaryEntry)
            key = entry.Key.ToString

            code = entry.Value.ToString
            entryNode = OH.XI(code)

            ' A missing title or description becomes an empty string through the default argument
            ' passed to OH.ZH.
            title = OH.ZH(entryNode, OH.QB, "")

            description = OH.ZH(entryNode, OH.RB, "")

            valNodes = entryNode.SelectNodes(EM.C(39853))
            words = ""
            ' The word list is filled only when an entry has more than one value node. An entry
            ' with a single value still writes its words line, with an empty value.
            If valNodes.Count > 1 Then
                For Each valNode In valNodes
                    ' Each value is trimmed and followed by the separator, so the list keeps a
                    ' trailing separator after its last word.
                    words += valNode.InnerText.Trim & EM.C(7088)
                Next
            End If


            ' key plus a different suffix gives each field its own name, so every entry adds three
            ' distinct lines in a fixed order: title, description, words.
            sb.Append(String.Format(lineFormat, key & EM.C(39886), title.Trim) & EM.C(9740))

            sb.Append(String.Format(lineFormat, key & EM.C(39897), description.Trim) + EM.C(9740))

            sb.Append(String.Format(lineFormat, key & EM.C(39906), words) & EM.C(9740))

        Next

        Return sb.ToString

    End Function

    ''' <summary>
    ''' ASCII letters, hyphen and underscore count as word characters; space, digits, punctuation
    ''' and everything else end a word. Asc maps through the current code page, so letters outside
    ''' ASCII fall into Case Else.
    ''' </summary>
    Private Function IsWordChar(ByVal cc As Char) As Boolean

        Dim charCode As Integer = Asc(cc)

        Select Case charCode
            Case 32
                Return False
            Case 97 To 122
                Return True
            Case 65 To 90
                Return True
            Case 45, 95 ' - and _ as symbols may differ from in box to xml file.
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Replaces only whole-word occurrences of oldWord, where the characters on both sides are
    ''' non-word characters by IsWordChar. The start and end of text count as boundaries. IndexOf is
    ''' case-sensitive. Example: replacing "cat" in "cat catalog" replaces the first match, which is
    ''' followed by a space. The second match, inside "catalog", is followed by "a" and is skipped.
    ''' </summary>
    Private Function ReplaceWholeWord(ByVal text As String, ByVal startIndex As Integer, ByVal oldWord As String, ByVal newWord As String) As String
        Dim space As Char = Chr(32)
        Dim neighbour As Char
        Dim found As Integer = -1
        Dim wordEnd As Integer
        Dim restLength As Integer

        If oldWord.Length = 0 Then
            Return text
        End If
        Do
            found = text.IndexOf(oldWord, startIndex)
            If found = -1 Then
                Return text ' no more "old" value to actually find
            End If
            wordEnd = found + oldWord.Length
            ' After a skipped match the search resumes just past it, so the same occurrence is not
            ' found again.
            startIndex = Math.Min(wordEnd, text.Length)
            If found > 0 Then
                neighbour = text.Chars(found - 1)
            Else
                ' At position 0 there is no preceding character, so the space value is used and
                ' the start of text counts as a word boundary.
                neighbour = space
            End If

            If IsWordChar(neighbour) = False Then
                ' last char before occurance of "old" value is not a word char
                neighbour = (text + CStr(space)).Chars(wordEnd)
                If IsWordChar(neighbour) = False Then
                    ' also next char after occurance of "old" value is not a word char
                    ' this means this is actually found a word to be replaced
                    restLength = Math.Max(text.Length - wordEnd, 0)
                    text = text.Substring(0, found) + newWord + text.Substring(wordEnd, restLength)
                    ' The search resumes after the inserted newWord, so an oldWord contained in
                    ' newWord is not matched again.
                    startIndex = Math.Min(found + newWord.Length, text.Length - 1)
                End If
            End If

        Loop

    End Function

    ''' <summary>
    ''' Turns whole-word occurrences of terms into link markup in two stages. First each term is
    ''' replaced by a numbered marker in four case forms: extra items parsed from extraItems come
    ''' first, then the loaded mappings. Then the markers are swapped for links; extra items get
    ''' linkTarget and mappings get an empty target. Because extra items become markers first, they
    ''' take precedence over a mapping for the same word.
    ''' </summary>
    Public Function N(ByVal text As String, ByVal extraItems As String, ByVal linkTarget As String) As String

        Dim entry As DictionaryEntry
        Dim code As String
        Dim lastIndex As Integer
        Dim caseInfo As System.Globalization.TextInfo
        Dim noTarget As String
        Dim linkFormat As String = EM.C(39915)
        Dim word As String
        Dim lowerWord As String
        Dim link As String
        Dim titleWord As String
        Dim marker As String
        Dim lowerMarker As String
        Dim titleMarker As String
        Dim upperFirstMarker As String
        Dim upperFirstWord As String
        Dim codeAttribute As String
        Dim wordAttribute As String
        Dim itemPath As String = EM.C(7031)

        codeAttribute = EM.C(40203)
        wordAttribute = EM.C(40210)

        ' A fixed culture with user overrides turned off, so case conversion does not depend on
        ' machine settings.
        caseInfo = (New System.Globalization.CultureInfo(EM.C(23006), False)).TextInfo

        Dim extraDoc As XmlDocument = Nothing
        Dim extraRoot As XmlNode
        Dim itemNode As XmlNode
        Dim extraNodes As XmlNodeList = Nothing
        Dim itemIndex As Integer
        Dim mapIndex As Integer

        If extraItems IsNot Nothing Then
            If extraItems.Trim.Length > 0 Then
                extraDoc = New XmlDocument
                ' With no resolver set, the parser does not fetch external DTDs or entities
                ' referenced in the supplied fragment.
                extraDoc.XmlResolver = Nothing
                ' extraItems is a fragment and is wrapped between two fixed strings to form one
                ' document. A malformed fragment makes LoadXml throw to the caller.
                extraDoc.LoadXml(EM.C(40217) + extraItems + EM.C(40240))
                extraRoot = extraDoc.DocumentElement
                extraNodes = extraRoot.SelectNodes(itemPath)
                lastIndex = extraNodes.Count - 1
                For itemIndex = 0 To lastIndex
                    itemNode = extraNodes.Item(itemIndex)
                    word = OH.ZH(itemNode, wordAttribute, "")
                    code = OH.ZH(itemNode, codeAttribute, "")
                    ' Four spellings are tried per term: as given, title case, all lower, and
                    ' first letter raised. "data Set" gives "data Set", "Data Set", "data set" and
                    ' "Data Set". When two forms match the same text, the earlier replacement has
                    ' already turned it into a marker, so the later one finds nothing.
                    titleWord = caseInfo.ToTitleCase(word)
                    lowerWord = caseInfo.ToLower(word)
                    upperFirstWord = caseInfo.ToUpper(word.Substring(0, Math.Min(1, word.Length))) + word.Substring(Math.Min(1, word.Length))
                    ' Each marker is the zero-padded item index between two copies of one prefix,
                    ' with a separate EM.C id per case form. For index 3 the padded part is
                    ' "0003", which ties the marker back to its item in the swap pass.
                    marker = EM.C(40265) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40265)
                    titleMarker = EM.C(40282) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40282)
                    lowerMarker = EM.C(40295) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40295)
                    upperFirstMarker = EM.C(40308) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40308)
                    ' Each form is searched from the start of the text as left by the previous
                    ' form's replacements.
                    text = ReplaceWholeWord(text, 0, word, marker)
                    text = ReplaceWholeWord(text, 0, titleWord, titleMarker)
                    text = ReplaceWholeWord(text, 0, lowerWord, lowerMarker)
                    text = ReplaceWholeWord(text, 0, upperFirstWord, upperFirstMarker)
                Next
            End If
        End If

        ' Mappings run after the extra items, so a word already turned into an extra-item marker
        ' is no longer visible to them.
        lastIndex = Me.m_mappings.Length - 1
        For mapIndex = 0 To lastIndex
            entry = CType(Me.m_mappings.GetValue(mapIndex), DictionaryEntry)
            word = entry.Key.ToString
            code = entry.Value.ToString
            titleWord = caseInfo.ToTitleCase(word)
            lowerWord = caseInfo.ToLower(word)
            upperFirstWord = caseInfo.ToUpper(word.Substring(0, Math.Min(1, word.Length))) + word.Substring(Math.Min(1, word.Length))
            marker = EM.C(40321) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40321)
            titleMarker = EM.C(40338) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40338)
            lowerMarker = EM.C(40351) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40351)
            upperFirstMarker = EM.C(40364) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40364)
            text = ReplaceWholeWord(text, 0, word, marker)
            text = ReplaceWholeWord(text, 0, titleWord, titleMarker)
            text = ReplaceWholeWord(text, 0, lowerWord, lowerMarker)
            text = ReplaceWholeWord(text, 0, upperFirstWord, upperFirstMarker)
        Next

        ' This pass must rebuild exactly the markers of the first extra-item pass, from the same
        ' index and the same EM.C ids, or String.Replace finds nothing.
        If extraNodes IsNot Nothing Then
            lastIndex = extraNodes.Count - 1
            For itemIndex = 0 To lastIndex
                itemNode = extraNodes.Item(itemIndex)
                word = OH.ZH(itemNode, wordAttribute, "")
                code = OH.ZH(itemNode, codeAttribute, "")
                titleWord = caseInfo.ToTitleCase(word)
                lowerWord = caseInfo.ToLower(word)
                upperFirstWord = caseInfo.ToUpper(word.Substring(0, Math.Min(1, word.Length))) + word.Substring(Math.Min(1, word.Length))
                marker = EM.C(40265) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40265)
                titleMarker = EM.C(40282) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40282)
                lowerMarker = EM.C(40295) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40295)
                upperFirstMarker = EM.C(40308) + itemIndex.ToString.PadLeft(4, "0"c) + EM.C(40308)
                ' linkFormat takes the item's code, the target and the word in the case form that
                ' was matched, so the text's original casing survives inside the link.
                link = String.Format(linkFormat, code, linkTarget, word)
                text = text.Replace(marker, link)
                link = String.Format(linkFormat, code, linkTarget, titleWord)
                text = text.Replace(titleMarker, link)
                link = String.Format(linkFormat, code, linkTarget, lowerWord)
                text = text.Replace(lowerMarker, link)
                link = String.Format(linkFormat, code, linkTarget, upperFirstWord)
                text = text.Replace(upperFirstMarker, link)
            Next
        End If

        ' Mapping links get an empty target, and their code is the generated entry name from
        ' LoadEntries, not a code attribute.
        noTarget = ""
        lastIndex = Me.m_mappings.Length - 1
        For mapIndex = 0 To lastIndex
            entry = CType(Me.m_mappings.GetValue(mapIndex), DictionaryEntry)
            word = entry.Key.ToString
            code = entry.Value.ToString
            titleWord = caseInfo.ToTitleCase(word)
            lowerWord = caseInfo.ToLower(word)
            upperFirstWord = caseInfo.ToUpper(word.Substring(0, Math.Min(1, word.Length))) + word.Substring(Math.Min(1, word.Length))
            marker = EM.C(40321) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40321)
            titleMarker = EM.C(40338) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40338)
            lowerMarker = EM.C(40351) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40351)
            upperFirstMarker = EM.C(40364) + mapIndex.ToString.PadLeft(4, "0"c) + EM.C(40364)
            link = String.Format(linkFormat, code, noTarget, word)
            text = text.Replace(marker, link)
            link = String.Format(linkFormat, code, noTarget, titleWord)
            text = text.Replace(titleMarker, link)
            link = String.Format(linkFormat, code, noTarget, lowerWord)
            text = text.Replace(lowerMarker, link)
            link = String.Format(linkFormat, code, noTarget, upperFirstWord)
            text = text.Replace(upperFirstMarker, link)
        Next

        Return text

    End Function

    ''' <summary>
    ''' Builds a sorted listing with one line per entry that has a non-blank title. Each line pairs
    ''' the entry's word list with its title, ordered by word list. An entry with no value nodes
    ''' triggers a modal message showing its index and XML. Any exception is shown to the user and
    ''' then rethrown.
    ''' </summary>
    Public Function O() As String
        Dim titles() As String
        Dim words() As String
        Dim entry As DictionaryEntry
        Dim lastEntry As Integer
        Dim sb As System.Text.StringBuilder
        Dim title As String
        Dim lineFormat As String = EM.C(40377)
        Dim wordsLength As Integer
        Dim wordList As String
        Dim code As String
        Dim valNode As XmlNode
        Dim valNodes As XmlNodeList
        Dim entryNode As XmlNode
        Dim index As Integer
        Dim msgForm As AF
        Dim msgText As String
        Dim msgTitle As String
        Dim lineIndex As Integer
        Dim errForm As AF
        Dim errText As String
        Dim errTitle As String

        lastEntry = Me.m_entries.Length - 1
        ReDim words(lastEntry)
        ReDim titles(lastEntry)
        sb = New System.Text.StringBuilder

        Try

            For index = 0 To lastEntry

                entry = CType(Me.m_entries.GetValue(index), DictionaryEntry)

                code = entry.Value.ToString

                entryNode = OH.XI(code)

                title = OH.ZH(entryNode, OH.QB, "")

                valNodes = entryNode.SelectNodes(EM.C(39853))
                wordList = ""
                For Each valNode In valNodes
                    wordList = wordList + valNode.InnerText.Trim + EM.C(7088)
                Next

                wordsLength = wordList.Length
                If wordsLength = 0 Then
                    msgTitle = EM.C(40454)
                    msgText = EM.C(40505) + index.ToString + EM.C(40576)
                    msgText += EM.C(9740)
                    msgText += EM.C(9740)
                    msgText += entryNode.OuterXml
                    msgForm = New AF
                    msgForm.ShowMessage(msgTitle, msgText)
                    msgForm.ShowDialog()
                    msgForm.Dispose()
                Else
                    ' Drops the last two characters, so the separator written after the final word
                    ' does not end the list when that separator is two characters long.
                    wordList = wordList.Substring(0, wordsLength - 2)
                    ' Only the first character is raised, using the current culture; the rest keeps
                    ' its trimmed source casing.
                    wordList = wordList.Substring(0, 1).ToUpper + wordList.Substring(1)
                End If
                words(index) = wordList
                titles(index) = title
            Next

            ' words serves as the keys and titles moves with them, so each title stays paired with
            ' its word list. The default string comparer makes the order culture-sensitive.
            Array.Sort(Of String, String)(words, titles, 0, lastEntry + 1)

            sb.Append(EM.C(9740))

            For lineIndex = 0 To lastEntry
                ' Entries with blank titles still take part in the sort but write no line.
                If titles(lineIndex).Trim.Length > 0 Then
                    sb.Append(String.Format(lineFormat, words(lineIndex), titles(lineIndex)) + EM.C(9740))
                End If
            Next

            sb.Append(EM.C(9740))

        Catch ex As Exception
            errTitle = EM.C(40454)
            errText = ex.ToString

            errForm = New AF
            errForm.ShowMessage(errTitle, errText)
            errForm.ShowDialog()
            errForm.Dispose()

            ' Throw without an argument rethrows the same exception with its stack trace, after
            ' the user has seen it.
            Throw

        End Try

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Clears and drops both tables, after which I, N and O need D to load again. A second call
    ''' does nothing more, because each table is checked for Nothing first.
    ''' </summary>
    Public Sub S()

        If Me.m_entries IsNot Nothing Then
            Dim count As Integer = Me.m_entries.Length
            ' Array.Clear resets every element to an empty DictionaryEntry before the reference is
            ' dropped.
            Array.Clear(Me.m_entries, 0, count)
            Me.m_entries = Nothing
        End If

        If Me.m_mappings IsNot Nothing Then
            Dim count As Integer = Me.m_mappings.Length
            Array.Clear(Me.m_mappings, 0, count)
            Me.m_mappings = Nothing
        End If
    End Sub


End Class
