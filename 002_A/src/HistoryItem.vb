Imports System.Xml
Imports System.Globalization

''' <summary>
''' Encapsulates an item of file history data.
''' </summary>
''' <remarks></remarks>
Friend Class MJ

    ''' <summary>
    ''' Id that PB sets to a fresh Guid; entries created by NJ.UB leave it Nothing. It is read
    ''' through J.
    ''' </summary>
    Friend A As String
    ''' <summary>
    ''' C is the start time, read through M, and D is the end time, read through N. A D equal to
    ''' NJ.Y marks an entry that is still open.
    ''' </summary>
    Friend C As DateTime
    Friend D As DateTime
    Friend E As String
    ''' <summary>
    ''' Property table created on first access through S, so it stays Nothing on entries that
    ''' never get properties.
    ''' </summary>
    Friend I As Hashtable

    Friend Sub New(ByVal name As String, ByVal start As DateTime, ByVal finish As DateTime)
        E = name
        Me.C = start
        Me.D = finish
    End Sub

#Region "   Properties / filters    "

#Region "   Properties ... "

    Public ReadOnly Property J As String
        Get
            Return Me.A
        End Get
    End Property

    Public ReadOnly Property M As DateTime
        Get
            Return Me.C
        End Get
    End Property

    Public ReadOnly Property N As DateTime
        Get
            Return D
        End Get
    End Property

    Public ReadOnly Property O As String
        Get
            Return E
        End Get
    End Property

    Public ReadOnly Property S As IDictionary
        Get
            If I Is Nothing Then
                I = New Hashtable()
            End If
            Return I
        End Get
    End Property

    ''' <summary>
    ''' Tests for properties without allocating, unlike S; both Nothing and an empty table give
    ''' False.
    ''' </summary>
    Friend ReadOnly Property U As Boolean
        Get
            If I IsNot Nothing Then
                Return I.Count > 0
            End If
            Return False
        End Get
    End Property

#End Region

#End Region

End Class

''' <summary>
''' XML element tree node used by NJ.PB. A holds the element name, C the child nodes in document
''' order, and D the attributes keyed by local name. Both collections are created lazily.
''' </summary>
Friend Class OJ

    Friend A As String
    Friend C As ArrayList
    Friend D As Hashtable

    Friend Sub New()
    End Sub

#Region "   ToString() "

    Public Overrides Function ToString() As String
        Return Me.A
    End Function

#End Region

#Region "   Properties ... "

    ''' <summary>
    ''' True only when there is at least one child; it reads C directly, so nothing is
    ''' allocated.
    ''' </summary>
    Friend ReadOnly Property E As Boolean
        Get
            If Me.C IsNot Nothing Then
                Return Me.C.Count > 0
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Allocates the child list on first access, so parsing can always Add to it.
    ''' </summary>
    Friend ReadOnly Property I As ArrayList
        Get
            If Me.C Is Nothing Then
                Me.C = New ArrayList()
            End If
            Return Me.C
        End Get
    End Property

    ''' <summary>
    ''' First child, or Nothing; on the synthetic root returned by O this is the document
    ''' element.
    ''' </summary>
    Friend ReadOnly Property J As OJ
        Get
            If Me.C Is Nothing OrElse Me.C.Count < 1 Then
                Return Nothing
            End If
            Return TryCast(Me.C(0), OJ)
        End Get
    End Property

    ''' <summary>
    ''' Last child, or Nothing when there are no children.
    ''' </summary>
    Friend ReadOnly Property M As OJ
        Get
            If Me.C Is Nothing OrElse Me.C.Count < 1 Then
                Return Nothing
            End If
            Return TryCast(Me.C(Me.C.Count - 1), OJ)
        End Get
    End Property

    Friend ReadOnly Property N As Hashtable
        Get
            If D Is Nothing Then
                D = New Hashtable()
            End If
            Return D
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds a tree with a stack whose bottom is a synthetic root. Each element becomes a
    ''' child of the node on top of the stack, and a non-empty element is pushed and then popped
    ''' at its end tag. Text, comments and other node kinds are ignored. For
    ''' &lt;s&gt;&lt;e/&gt;&lt;e&gt;&lt;/e&gt;&lt;/s&gt;, s gets two e children, and only s and
    ''' the second e are ever pushed.
    ''' </summary>
    Friend Shared Function O(ByVal reader As XmlReader) As OJ
        Dim stack As New ArrayList()
        stack.Add(New OJ())
        While reader.Read()
            Select Case reader.NodeType
                Case XmlNodeType.Element
                    ' Read before moving through the attributes, because IsEmptyElement
                    ' describes the element node and the attribute moves change the reader's
                    ' position.
                    Dim isEmpty As Boolean = reader.IsEmptyElement
                    Dim node As New OJ()
                    node.A = reader.Name
                    If reader.HasAttributes Then
                        reader.MoveToFirstAttribute()
                        ' Attributes are keyed by local name, so prefixes are dropped. Two
                        ' attributes with the same local name make Hashtable.Add throw, which
                        ' PB turns into a Nothing result.
                        node.N.Add(reader.LocalName, reader.Value)
                        While reader.MoveToNextAttribute()
                            node.N.Add(reader.LocalName, reader.Value)
                        End While
                    End If
                    Dim parent As OJ = TryCast(stack(stack.Count - 1), OJ)
                    parent.I.Add(node)
                    If Not isEmpty Then
                        stack.Add(node)
                    End If
                Case XmlNodeType.EndElement
                    stack.RemoveAt(stack.Count - 1)
            End Select
        End While
        Return TryCast(stack(0), OJ)
    End Function

    ''' <summary>
    ''' Returns the direct children named name, in order. When none match or there are no
    ''' children, it returns an empty list, never Nothing.
    ''' </summary>
    Friend Function S(ByVal name As String) As ArrayList
        Dim result As New ArrayList()
        If Me.C Is Nothing Then
            Return result
        End If
        Dim child As OJ
        For Each child In Me.C
            If child.A = name Then
                result.Add(child)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Every U overload returns defaultValue when there are no attributes, the key is missing
    ''' or the text does not parse, since the Catch swallows any parse error.
    ''' </summary>
    Friend Function U(ByVal key As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    result = Integer.Parse(DirectCast(value, String), CultureInfo.InvariantCulture.NumberFormat)
                End If
            End If
        Catch
        End Try
        Return result
    End Function

    Friend Function U(ByVal key As String, ByVal defaultValue As Long) As Long
        Dim result As Long = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    result = Long.Parse(DirectCast(value, String), NumberStyles.Integer, CultureInfo.InvariantCulture.NumberFormat)
                End If
            End If
        Catch
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Parsing uses the invariant culture, so "1.5" reads as 1.5 whatever the machine's decimal
    ''' separator is.
    ''' </summary>
    Friend Function U(ByVal key As String, ByVal defaultValue As Single) As Single
        Dim result As Single = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    result = Single.Parse(DirectCast(value, String), CultureInfo.InvariantCulture.NumberFormat)
                End If
            End If
        Catch
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads a tick count as OB writes it, not a formatted date: "0" gives DateTime.MinValue.
    ''' Out-of-range ticks make the DateTime constructor throw, and the default is returned.
    ''' </summary>
    Friend Function U(ByVal key As String, ByVal defaultValue As DateTime) As DateTime
        Dim result As DateTime = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    Dim ticks As Long = Long.Parse(DirectCast(value, String), NumberStyles.Integer, CultureInfo.InvariantCulture.NumberFormat)
                    result = New DateTime(ticks)
                End If
            End If
        Catch
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Boolean.Parse accepts "True" or "False" in any case, with surrounding whitespace.
    ''' Anything else, such as "1", returns the default.
    ''' </summary>
    Friend Function U(ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        Dim result As Boolean = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    result = Boolean.Parse(DirectCast(value, String))
                End If
            End If
        Catch
        End Try
        Return result
    End Function

    ''' <summary>
    ''' A present attribute is returned as is, even when it is empty; the default applies only
    ''' when the key is absent.
    ''' </summary>
    Friend Function U(ByVal key As String, ByVal defaultValue As String) As String
        Dim result As String = defaultValue
        Try
            If D IsNot Nothing Then
                Dim value As Object = D(key)
                If value IsNot Nothing Then
                    result = DirectCast(value, String)
                End If
            End If
        Catch
        End Try
        Return result
    End Function

End Class
