''' <summary>
''' Orders strings as sequences of whole-number parts, so part values decide rather than characters;
''' for example parts 1,2,10 sort after 1,2,9, where comparing the part text character by character
''' would not.
''' </summary>
Public Class VersionStringComparer
    Implements IComparer
    ''' <summary>
    ''' Both arguments go through CStr, are cut at the EM.C(828) separator, and each part becomes an
    ''' integer. The parts are then compared left to right, giving 1, -1 or 0 as IComparer expects.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim i As String = CStr(x)
        Dim j As String = CStr(y)
        ' Identical text returns 0 at once without parsing.
        If i = j Then Return 0

        Dim intArrayA As Int32()
        Dim intArrayB As Int32()
        Dim stra As String() = Split(CStr(i), EM.C(828))
        Dim strb As String() = Split(CStr(j), EM.C(828))

        ReDim intArrayA(stra.Length - 1)
        ReDim intArrayB(strb.Length - 1)

        Dim intCount As Integer = 0
        Dim intSmallerNumber As Integer

        ' Val reads the leading numeric part of each piece, so a non-numeric piece counts as 0 and
        ' text such as 3a counts as 3.
        For intCount = 0 To stra.Length - 1
            intArrayA(intCount) = CInt(Val(stra(intCount)))
        Next intCount

        For intCount = 0 To strb.Length - 1
            intArrayB(intCount) = CInt(Val(strb(intCount)))
        Next intCount

        Dim intUBoundA As Integer = intArrayA.Length - 1
        Dim intUBoundB As Integer = intArrayB.Length - 1

        ' The walk goes only as far as the shorter array's last index.
        intSmallerNumber = Math.Min(intUBoundA, intUBoundB)

        intCount = 0
        ' The loop advances while the parts at intCount are equal and leaves with intCount at the
        ' first difference. If no difference is found up to the shared bound, the lengths decide
        ' instead.
        Do Until intArrayA(intCount) <> intArrayB(intCount)
            ' When all shared parts are equal, the array with more parts is greater, so parts 1,2
            ' against 1,2,0 gives -1 even though the extra part is zero. Equal lengths exit the
            ' loop and fall through to the final comparison, which returns 0.
            If intCount >= intSmallerNumber Then
                If intUBoundA > intUBoundB Then
                    Return 1
                ElseIf intUBoundA < intUBoundB Then
                    Return -1
                End If
                Exit Do
            Else
                intCount += 1
            End If
        Loop

        ' Reached with intCount at the first differing part; for example 1,3 against 1,2 stops at
        ' index 1 and returns 1.
        If intArrayA(intCount) > intArrayB(intCount) Then
            Return 1
        ElseIf intArrayA(intCount) < intArrayB(intCount) Then
            Return -1
        Else
            Return 0
        End If

    End Function
End Class
''' <summary>
''' Ordered list of DatasetItem objects with a current position, loaded from and saved back to one
''' XML document. Base members are shadowed so items are typed and _index follows additions and
''' insertions.
''' </summary>
Public Class DatasetItemCollection
    Inherits ArrayList

    Public Sub New()
    End Sub
#Region " Properties "
    ''' <summary>
    ''' Current position, where -1 means no current item; Add sets it to the new item and Insert to
    ''' the inserted one.
    ''' </summary>
    Private _index As Integer = -1
    ''' <summary>
    ''' Document last loaded; SaveXMLToFile rewrites its item nodes and saves it back, and does
    ''' nothing while it is Nothing.
    ''' </summary>
    Private _document As System.Xml.XmlDocument = Nothing
    Private _attribute1 As String = ""
    Private _attribute2 As String = ""
    ''' <summary>
    ''' Read from the same root attribute that SaveXMLToFile overwrites with a new stamp.
    ''' </summary>
    Private _attribute3 As String = ""
    Private _notesUrl As String = ""
    Private _nodeText2 As String = ""
    Private _nodeText3 As String = ""
    Private _unknownColor As Color = KG.CodeViewFontAttributeColor
    Private _unknownRed As Boolean = False

    Public Function NotesUrl() As String
        Return _notesUrl
    End Function
    Public Function UnknownColor() As Color
        Return _unknownColor
    End Function
    Public Function UnknownRed() As Boolean
        Return _unknownRed
    End Function

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property
    ''' <summary>
    ''' An item that IsSameAs the last item is dropped and _index is left unchanged, so a run of
    ''' identical consecutive entries keeps only the first. Anything else is appended and becomes
    ''' current.
    ''' </summary>
    Public Shadows Sub Add(ByRef item As DatasetItem)

        ' On an empty list ItemT(-1) returns Nothing and IsSameAs returns False for Nothing, so
        ' the first item is always added.
        Dim lastItem As DatasetItem = ItemT(Count - 1)
        Dim newIndex As Integer
        If item.IsSameAs(lastItem) Then
        Else
            newIndex = MyBase.Add(item)
            _index = newIndex
        End If

    End Sub
    Public Shadows Sub RemoveAt(ByVal position As Integer)
        ' Unlike the base class, an out-of-range position raises IndexOutOfRangeException.
        If position >= Me.Count Or position < 0 Then
            Throw New IndexOutOfRangeException(EM.C(2515))
        End If

        MyBase.RemoveAt(position)
        If position <= _index Then _index = _index - 1

    End Sub
    ''' <summary>
    ''' Places the item right after the current one and makes it current; with _index at -1 it goes
    ''' to position 0.
    ''' </summary>
    Public Shadows Sub Insert(ByVal item As DatasetItem)

        MyBase.Insert((_index + 1), item)
        _index = _index + 1

    End Sub
    ''' <summary>
    ''' Returns Nothing for an out-of-range position instead of throwing, which Add and SetText rely
    ''' on.
    ''' </summary>
    Public Overloads Function ItemT(ByVal position As Integer) As DatasetItem

        If position >= Me.Count Or position < 0 Then
            Return Nothing
        End If

        Return CType(MyBase.Item(position), DatasetItem)

    End Function
    ''' <summary>
    ''' Returns the first item matching all three values; both DatasetItem constructors store names
    ''' lowercased.
    ''' </summary>
    Public Overloads Function ItemT(ByVal name As String, ByVal length As Integer, ByVal scale As Integer) As DatasetItem

        Dim I As DatasetItem
        For Each I In Me
            If I.Name = name And I.Length = length And I.Scale = scale Then
                Return I
            End If
        Next I
        Return Nothing

    End Function
    Public Overloads Function Contains(ByVal name As String) As Boolean

        Dim I As DatasetItem
        For Each I In Me
            If I.Name = name Then
                Return True
            End If
        Next I
        Return False

    End Function
    ''' <summary>
    ''' With no current item (_index -1) the shadowed RemoveAt throws; after a removal no item is
    ''' current.
    ''' </summary>
    Public Shadows Sub RemoveCurrentItem()

        RemoveAt(_index)
        _index = -1

    End Sub
    Public Shadows Sub Clear()

        MyBase.Clear()
        _index = -1

    End Sub

    ''' <summary>
    ''' Swaps the current item with the one before it, since Reverse over two elements is a swap,
    ''' and keeps it current. Does nothing for the first item or when none is current.
    ''' </summary>
    Public Shadows Sub MoveNext()

        If _index > 0 Then
            MyBase.Reverse(_index - 1, 2)
            _index = _index - 1
        End If

    End Sub
    ''' <summary>
    ''' Swaps the current item with the one after it and keeps it current; does nothing when the
    ''' current item is already last.
    ''' </summary>
    Public Shadows Sub MovePrevious()

        If _index >= 0 And _index < Me.Count - 1 Then
            MyBase.Reverse(_index, 2)
            _index = _index + 1
        End If

    End Sub
    ''' <summary>
    ''' Builds the text of a new dataset XML by joining fixed EM.C fragments with the OH.AJ stamp
    ''' (used twice), firstValue, the owner and secondValue. The owner is MG.CurrentUser() unless useAlternate
    ''' selects a fixed value, and is wrapped in the EM.C(10212)/EM.C(10231) pair.
    ''' </summary>
    Public Overloads Shared Function NewDataset(ByVal firstValue As String, ByVal secondValue As String, ByVal useAlternate As Boolean) As String
        Dim result As String = ""
        Dim stamp As String = OH.AJ()
        Dim owner As String = MG.CurrentUser()
        If useAlternate = True Then owner = EM.C(10195)
        owner = EM.C(10212) & owner & EM.C(10231)
        result = result & EM.C(10238) & stamp & EM.C(10321) & stamp & EM.C(10352)
        result = result & EM.C(10361) & firstValue & EM.C(10382)
        result = result & EM.C(10409) & owner & EM.C(10432)
        result = result & EM.C(10461) & secondValue & EM.C(10494)
        result = result & EM.C(10533)
        result = result & EM.C(10620)
        Return result
    End Function
    ''' <summary>
    ''' Uses the same fragments as the other overload, but all three values are wrapped in the
    ''' EM.C(10212)/EM.C(10231) pair. secondValue takes the owner's slot, so thirdValue lands where
    ''' the other overload puts secondValue.
    ''' </summary>
    Public Overloads Shared Function NewDataset(ByVal flag As Boolean, ByVal firstValue As String, ByVal thirdValue As String, ByVal secondValue As String) As String
        Dim stamp As String = OH.AJ()

        Dim quotedFirst As String = EM.C(10212) & firstValue & EM.C(10231)
        Dim quotedSecond As String = EM.C(10212) & secondValue & EM.C(10231)
        Dim quotedThird As String = EM.C(10212) & thirdValue & EM.C(10231)
        Dim builder As New System.Text.StringBuilder()
        Call builder.Append(EM.C(10238) & stamp & EM.C(10321) & stamp & EM.C(10352))
        Call builder.Append(EM.C(10361) & quotedFirst & EM.C(10382))
        Call builder.Append(EM.C(10409) & quotedSecond & EM.C(10432))
        Call builder.Append(EM.C(10461) & quotedThird & EM.C(10494))
        Call builder.Append(EM.C(10533))
        Call builder.Append(EM.C(10620))
        Return builder.ToString()
    End Function
#End Region
    ''' <summary>
    ''' Replaces the list with the items of the file at fileName and keeps the document for
    ''' SaveXMLToFile. Any failure is shown in a message box with the file name and exception text
    ''' rather than thrown, leaving whatever items were added before the error.
    ''' </summary>
    Public Sub LoadXMLFile(ByVal fileName As String, ByVal parent As DatasetItem.ParentKind)
        MyBase.Clear()
        _document = Nothing
        Try
            Me._document = New System.Xml.XmlDocument()
            ' With no resolver, external resources referenced by the file are not fetched during
            ' Load.
            Me._document.XmlResolver = Nothing
            ' Reset before AddItems, so after a successful load _index points at the last item Add
            ' kept.
            Me.Index = -1
            Me._document.Load(fileName)
            Dim root As System.Xml.XmlNode = Me._document.SelectSingleNode(OH.LB)
            LoadTableAttributes(root)
            AddItems(root, parent)
        Catch ex As Exception
            Dim caption As String = EM.C(10651)
            Dim message As String = ""
            message = message & System.Environment.NewLine & EM.C(10728) & fileName
            message = message & System.Environment.NewLine
            message = message & System.Environment.NewLine & EM.C(10773)
            message = message & System.Environment.NewLine & EM.C(10923)
            message = message & System.Environment.NewLine
            message = message & System.Environment.NewLine & ex.ToString()
            Dim answer As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show(message, caption)
        End Try
    End Sub
    ''' <summary>
    ''' Same as LoadXMLFile but for XML text; errors propagate to the caller, and no item is current
    ''' afterwards.
    ''' </summary>
    Public Sub LoadXMLString(ByVal xml As String, ByVal parent As DatasetItem.ParentKind)
        MyBase.Clear()
        _document = Nothing
        Me._document = New System.Xml.XmlDocument()
        Me._document.XmlResolver = Nothing
        Me._document.LoadXml(xml)
        Dim root As System.Xml.XmlNode = Me._document.SelectSingleNode(OH.LB)
        LoadTableAttributes(root)
        AddItems(root, parent)
        Me.Index = -1
    End Sub
    ''' <summary>
    ''' Copies the root's three attributes, three child texts and the optional colour settings into
    ''' the fields, passing an empty string or the current value as each read's default.
    ''' </summary>
    Private Sub LoadTableAttributes(ByVal root As System.Xml.XmlNode)
        Dim attributes As System.Xml.XmlAttributeCollection = root.Attributes
        _attribute1 = OH.FI(attributes, OH.FC, "", False)
        _attribute2 = OH.FI(attributes, OH.RC, "", False)
        _attribute3 = OH.FI(attributes, OH.QC, "", False)
        _notesUrl = OH.ZH(root, OH.N, "")
        _nodeText2 = OH.ZH(root, OH.O, "")
        _nodeText3 = OH.ZH(root, OH.Z, "")
        Dim colorNode As System.Xml.XmlNode = root.SelectSingleNode(OH.NB)
        If colorNode IsNot Nothing Then
            Dim colorText As String = OH.FI(colorNode.Attributes, OH.TG, "", False)
            ' The existing _unknownColor, initially KG.CodeViewFontAttributeColor, is handed to OH.OI along with the text.
            _unknownColor = OH.OI(colorText, _unknownColor)
            _unknownRed = OH.EI(colorNode.Attributes, OH.UG, False)
        End If
    End Sub
    ''' <summary>
    ''' Turns every item node under root into a DatasetItem by looking up its name in kA.SE through
    ''' PB, then appends it with Add.
    ''' </summary>
    Private Sub AddItems(ByVal root As System.Xml.XmlNode, ByVal parent As DatasetItem.ParentKind)
        Dim kA As FG = FG.A
        Dim itemNodes As System.Xml.XmlNodeList = root.SelectNodes(OH.MB)
        Dim SourceFile As String = ""
        For Each N As System.Xml.XmlNode In itemNodes
            Dim attributes As System.Xml.XmlAttributeCollection = N.Attributes
            Dim itemName As String = OH.FI(attributes, OH.DC, "", False)
            Dim NewItem As DatasetItem
            ' Length and scale are read with 1 and 0 passed as defaults, the same values
            ' SaveXMLToFile leaves out.
            Dim lng As Integer = OH.DI(attributes, OH.VG, 1)
            Dim rev As Integer = OH.DI(attributes, OH.WG, 0)
            Dim itemText As String = N.InnerText
            Dim ByName As DC = kA.SE.PB(itemName, True)
            ' For an unknown name, a second lookup tries the name joined with the length. If that
            ' also fails, an untyped item keeps the name and the read length; otherwise the found
            ' definition is used with length 1, since the length is part of its name.
            If ByName Is Nothing Then ' item not found; add automatically
                SourceFile &= EM.C(10990) & itemName & EM.C(10997) & lng & EM.C(9603)
                Dim SecondName As String = itemName & EM.C(11018) & lng.ToString()
                Dim lng2 As Integer = 1
                ByName = kA.SE.PB(SecondName, True)
                If ByName Is Nothing Then
                    NewItem = New DatasetItem(parent, itemName, lng, rev, itemText)
                    SourceFile &= EM.C(11023) & SecondName & EM.C(10997) & lng2 & EM.C(11046)
                Else
                    NewItem = New DatasetItem(parent, ByName, lng2, rev, itemText)
                    SourceFile &= EM.C(11083) & SecondName & EM.C(10997) & lng2 & EM.C(11098)
                End If
            Else
                NewItem = New DatasetItem(parent, ByName, lng, rev, itemText)
            End If
            ' Add drops a node identical to the item added just before it.
            Add(NewItem)
        Next N
        If SourceFile.Length > 0 Then
            Dim strLine2 As String = _notesUrl & EM.C(11127)
            Dim strLine1 As String = EM.C(11158) & SourceFile & EM.C(11199)
        End If
    End Sub
    ''' <summary>
    ''' Writes the list back into the loaded document, replacing every item node, and saves it to
    ''' the path it came from; errors are shown in a message box, not thrown.
    ''' </summary>
    Public Sub SaveXMLToFile()
        Try
            If Me._document Is Nothing Then Exit Sub

            Dim root As System.Xml.XmlNode = Me._document.SelectSingleNode(OH.LB)
            Dim stamp As String = OH.AJ()

            ' The root attribute read into _attribute3 is overwritten with a fresh OH.AJ stamp on
            ' each save.
            CType(root, System.Xml.XmlElement).SetAttribute(OH.QC, stamp)
            Dim oldNodes As System.Xml.XmlNodeList = root.SelectNodes(OH.MB)
            Dim oldArray(oldNodes.Count - 1) As System.Xml.XmlNode
            For k As Integer = 0 To oldArray.Length - 1
                oldArray(k) = oldNodes(k)
            Next k
            ' All old item nodes are removed first, so the saved order is exactly the list order.
            For Each oldNode As System.Xml.XmlNode In oldArray
                root.RemoveChild(oldNode)
            Next oldNode
            For Each item As DatasetItem In Me
                Dim G As System.Xml.XmlElement = Me._document.CreateElement(OH.MB)
                G.SetAttribute(OH.DC, item.Name())
                ' Length 1 is left out because AddItems reads a missing length as 1. -1 is the
                ' length the DC.f.C case assigns, and that case ignores the read length anyway.
                If Not item.Length() = 1 And Not (item.Length() = -1) Then
                    G.SetAttribute(OH.VG, item.Length().ToString())
                End If
                ' A zero scale is left out, matching the default 0 that AddItems reads.
                If item.Scale() <> 0 Then
                    G.SetAttribute(OH.WG, item.Scale().ToString())
                End If
                G.InnerText = item.Text
                ' Whitespace-only text is written as an empty element.
                If item.Text.Trim.Length = 0 Then
                    G.InnerText = ""
                End If
                Call root.InsertAfter(G, root.LastChild)
            Next

            Dim Hp As String = Me._document.BaseURI
            Dim Hp2 As String = StripUriPrefix(Hp)
            ' The path is BaseURI with its prefix stripped; if no known prefix matches,
            ' StripUriPrefix returns an empty path and Save fails into the catch.
            Me._document.Save(Hp2)
        Catch ex As Exception
            Dim Hd As String = EM.C(11210)
            Dim SS As String = ""
            SS = SS & System.Environment.NewLine & EM.C(11287) & Me._document.BaseURI
            SS = SS & System.Environment.NewLine & EM.C(11332)
            SS = SS & System.Environment.NewLine & EM.C(10923)
            SS = SS & System.Environment.NewLine
            SS = SS & System.Environment.NewLine & ex.ToString()
            Dim answer As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show(SS, Hd)
        End Try
    End Sub
    ''' <summary>
    ''' Returns S without the leading s2, or, when it starts with s3, with as many characters
    ''' removed as s4 holds; any other input yields an empty string.
    ''' </summary>
    Private Function StripUriPrefix(ByVal S As String) As String
        Dim s2 As String = EM.C(11381)
        Dim s3 As String = EM.C(11398)
        Dim s4 As String = EM.C(11413)
        Dim s5 As String = ""

        If S.StartsWith(s2) Then
            s5 = S.Substring(s2.Length)
        ElseIf S.StartsWith(s3) Then
            s5 = S.Substring(s4.Length)
        End If
        Return s5
    End Function
    ''' <summary>
    ''' Ignores -1 and positions with no item, so no exception reaches the caller.
    ''' </summary>
    Public Sub SetText(ByVal text As String, ByVal position As Integer)
        If position = -1 Then Exit Sub
        Dim I As DatasetItem = ItemT(position)
        If I Is Nothing Then
            Dim B As Integer = 99
        Else
            I.Text = text
        End If
    End Sub
    ''' <summary>
    ''' Updates the first item matching name, length and scale. If none matches, a new untyped Table
    ''' item is inserted after the current one and becomes current.
    ''' </summary>
    Public Sub SetText(ByVal text As String, ByVal name As String, ByVal length As Integer, ByVal scale As Integer)
        Dim I As DatasetItem
        For Each I In Me
            If I.Name = name And I.Length = length And I.Scale = scale Then
                I.Text = text
                Exit Sub
            End If
        Next I
        Dim F As DatasetItem.ParentKind = DatasetItem.ParentKind.Table
        Dim B As New DatasetItem(F, name, length, scale, text)
        Insert(B)
        B.Text = text
    End Sub
    ''' <summary>
    ''' Removes items whose text is empty or whitespace, walking from the end so each removal only
    ''' shifts items already visited.
    ''' </summary>
    Public Sub DeleteEmptyItems()
        Dim MyItem As DatasetItem
        If Count > 0 Then
            For I As Integer = Count - 1 To 0 Step -1
                MyItem = ItemT(I)
                If MyItem.Text.Trim.Length = 0 Then
                    RemoveAt(I)
                    MyItem = Nothing
                End If
            Next I
        End If
    End Sub
    ''' <summary>
    ''' Empties the list and discards the document; after this SaveXMLToFile does nothing until a
    ''' file or string is loaded again.
    ''' </summary>
    Public Sub RestoreXML()
        MyBase.Clear()
        _index = -1
        If _document IsNot Nothing Then
            Me._document.RemoveAll()
            Me._document = Nothing
        End If
    End Sub
End Class

''' <summary>
''' One named value with its parent kind, type text, display unit, length, scale and text. The first
''' constructor derives type and unit from a DC definition; the second makes an untyped item from a
''' bare name.
''' </summary>
Public Class DatasetItem
    Private _parent As ParentKind
    Private _name As String
    Private _definedType As String
    Private _displayUnit As String
    Private _text As String
    Private _length As Integer
    Private _scale As Integer
    ''' <summary>
    ''' The definition's TB name is stored lowercased and its RB type copied; OB then selects how
    ''' length, scale and display unit are set.
    ''' </summary>
    Public Sub New(ByVal parent As ParentKind, ByVal definition As DC, ByVal length As Integer, ByVal scale As Integer, ByVal text As String)
        Me._parent = parent
        Me._name = definition.TB.ToLower
        Me._definedType = definition.RB()
        Me._length = length
        ' Scale is kept only in the DC.f.C case; every other kind stores 0 whatever is passed.
        Me._scale = 0
        Me._text = text
        Select Case definition.OB
            ' This kind always stores length -1 and keeps the scale, adding a PD.AB(scale) suffix
            ' to the unit when scale is not 0.
            Case DC.f.C
                Me._displayUnit = EM.C(11424)
                Me._length = -1
                Me._scale = scale
                If Not scale = 0 Then _displayUnit = _displayUnit & EM.C(11441) & PD.AB(scale) & EM.C(8447)
            Case DC.f.I
                Me._displayUnit = definition.UB()
            Case DC.f.J

                Me._displayUnit = definition.UB()
            ' A length other than 1 is added to the type text, so length 3 gives RB() followed by
            ' 3 between the two EM.C fragments, while length 1 leaves RB() unchanged.
            Case DC.f.M
                Dim S As String = definition.RB()
                If Not length = 1 Then S = S & EM.C(9600) & length.ToString() & EM.C(9603)
                _definedType = S
                Me._displayUnit = definition.UB()
            Case Else
                Me._displayUnit = EM.C(9555)
        End Select
    End Sub
    ''' <summary>
    ''' Used when no definition is found: length and scale are stored as given, and the type is a
    ''' fixed EM.C value.
    ''' </summary>
    Public Sub New(ByVal parent As ParentKind, ByVal name As String, ByVal length As Integer, ByVal scale As Integer, ByVal text As String)
        Me._parent = parent
        Me._name = name.ToLower
        Me._definedType = EM.C(11456)
        Me._length = length
        Me._scale = scale
        Me._text = text
        ' The unit uses name as passed, before lowercasing.
        Me._displayUnit = EM.C(11459) & name & EM.C(8447)
    End Sub
    Public Function Name() As String
        Return Me._name
    End Function
    Public Function DefinedType() As String
        Return _definedType
    End Function
    Public Function DisplayUnit() As String
        Return _displayUnit
    End Function
    Public Function Parent() As ParentKind
        Return _parent
    End Function
    Public Function Length() As Integer
        Return Me._length
    End Function
    Public Function Scale() As Integer
        Return Me._scale
    End Function
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    Public Enum ParentKind
        Table = 0
        Info = 1
        Results = 2
    End Enum
    ''' <summary>
    ''' Compares parent, name, display unit, text, length and scale but not the type text; Nothing
    ''' never matches.
    ''' </summary>
    Public Function IsSameAs(ByVal other As DatasetItem) As Boolean
        If other Is Nothing Then Return False
        Dim same As Boolean = (_parent = other._parent And _name = other._name And _displayUnit = other._displayUnit And _text = other._text And _length = other._length And _scale = other._scale)
        Return same
    End Function
End Class
