''' <summary>
''' Content table: every item of the loaded project under its ID, sorted with VersionStringComparer
''' so that an item follows its parent and elder siblings. ZB builds the IDs: the frame's, then one
''' EM.C(828)-separated segment per level, so the number of segments is the item's column: 1 frame
''' (EC), 2 pane (HC), 3 document pane (IC), 4 tab (JC), 5 view (KC), 6 and deeper panels (MC).
''' Rows are the panes (BB) and the columns of a row are its document panes (CB). Names (TB) are
''' not unique: a document pane and its tab share the document's name.
''' </summary>
Public Class PC
    Inherits SortedList

    Public Sub New()
        MyBase.New(New VersionStringComparer())
    End Sub

    ''' <summary>
    ''' Registers item under id; an id already present throws, as SortedList.Add does.
    ''' </summary>
    Public Sub A(ByVal id As String, ByVal item As DC)
        MyBase.Add(id, item)
    End Sub

#Region " look-ups "

    ''' <summary>
    ''' Item by ID, or Nothing.
    ''' </summary>
    Public Function D(ByVal id As String) As DC
        Return CType(MyBase.Item(id), DC)
    End Function

    ''' <summary>
    ''' Item by name, ignoring case. Where several items share the name, flag False gives the first
    ''' in ID order (a document's pane, IC) and flag True the last (its tab, JC, the root of the
    ''' document's topic tree). Nothing when no item has the name.
    ''' </summary>
    Public Function N(ByVal name As String, ByVal flag As Boolean) As DC
        Dim found As DC = Nothing
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If String.Compare(item.TB(), name, True) = 0 Then
                If Not flag Then Return item
                found = item
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' First item whose label RB (set by DC.XB) equals label, or Nothing.
    ''' </summary>
    Public Function O(ByVal label As String) As DC
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item.RB() = label Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Item before cell in ID order, or Nothing for the first item or an unknown cell.
    ''' </summary>
    Public Function I(ByVal cell As DC) As DC
        Dim index As Integer = IndexOfValue(cell)
        If index <= 0 Then Return Nothing
        Return CType(GetByIndex(index - 1), DC)
    End Function

    ''' <summary>
    ''' Item after cell in ID order, or Nothing for the last item or an unknown cell.
    ''' </summary>
    Public Function J(ByVal cell As DC) As DC
        Dim index As Integer = IndexOfValue(cell)
        If index < 0 Or index >= Count - 1 Then Return Nothing
        Return CType(GetByIndex(index + 1), DC)
    End Function

    ''' <summary>
    ''' Item at one-based position, or Nothing outside 1 to Count.
    ''' </summary>
    Public Function E(ByVal position As Integer) As DC
        If position < 1 Or position > Count Then Return Nothing
        Return CType(GetByIndex(position - 1), DC)
    End Function

    ''' <summary>
    ''' One-based position of cell, 0 when it is not in the table.
    ''' </summary>
    Public Function Y(ByVal cell As DC) As Integer
        Return IndexOfValue(cell) + 1
    End Function

    ''' <summary>
    ''' Column of cell: the number of segments in its ID.
    ''' </summary>
    Public Function W(ByVal cell As DC) As Integer
        Return Split(cell.QB(), EM.C(828)).Length
    End Function

    ''' <summary>
    ''' Parent of cell: the item whose ID is cell's ID without its last segment, or Nothing.
    ''' </summary>
    Public Function S(ByVal cell As DC) As DC
        Dim parts() As String = Split(cell.QB(), EM.C(828))
        If parts.Length < 2 Then Return Nothing
        ReDim Preserve parts(parts.Length - 2)
        Return D(Join(parts, EM.C(828)))
    End Function

    ''' <summary>
    ''' Name of the document that holds cell (its document pane's TB), "" when cell lies above
    ''' the document panes. With flag the name is given as a folder, ending in a backslash.
    ''' </summary>
    Public Function U(ByVal cell As DC, ByVal flag As Boolean) As String
        Dim doc As DC = DocumentOf(cell)
        If doc Is Nothing Then Return ""
        If flag Then Return doc.TB() & "\"
        Return doc.TB()
    End Function

    ''' <summary>
    ''' ID of the document pane that holds cell, "" when there is none. With flag the ID ends in
    ''' the separator, as the prefix of the IDs of the document's items.
    ''' </summary>
    Public Function V(ByVal cell As DC, ByVal flag As Boolean) As String
        Dim doc As DC = DocumentOf(cell)
        If doc Is Nothing Then Return ""
        If flag Then Return doc.QB() & EM.C(828)
        Return doc.QB()
    End Function

    ''' <summary>
    ''' True when cell has an item beneath it; with flag only enabled (LC) items count.
    ''' </summary>
    Public Function EB(ByVal cell As GC, ByVal flag As Boolean) As Boolean
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If S(item) Is cell Then
                If Not flag Then Return True
                If TypeOf item Is GC AndAlso CType(item, GC).LC() Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when cell lies beneath another item of its document (a view or panel); with flag that
    ''' item must be enabled (LC).
    ''' </summary>
    Public Function FB(ByVal cell As GC, ByVal flag As Boolean) As Boolean
        Dim parent As DC = S(cell)
        If Not TypeOf parent Is GC Then Return False
        If Not flag Then Return True
        Return CType(parent, GC).LC()
    End Function

    Private Function DocumentOf(ByVal cell As DC) As DC
        Dim item As DC = cell
        Do While item IsNot Nothing
            If item.OB() = DC.f.E Then Return item
            item = S(item)
        Loop
        Return Nothing
    End Function

    Private Function TabOf(ByVal cell As DC) As JC
        Dim item As DC = cell
        Do While item IsNot Nothing
            If item.OB() = DC.f.I Then Return CType(item, JC)
            item = S(item)
        Loop
        Return Nothing
    End Function

#End Region

#Region " rows and columns "

    Private Function Panes() As List(Of FC)
        Dim result As New List(Of FC)
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item.OB() = DC.f.D Then result.Add(CType(item, FC))
        Next
        Return result
    End Function

    Private Function DocPanes(ByVal row As Integer) As List(Of FC)
        Dim pane As FC = Panes()(row - 1)
        Dim result As New List(Of FC)
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item.OB() = DC.f.E AndAlso S(item) Is pane Then result.Add(CType(item, FC))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Number of rows (panes).
    ''' </summary>
    Public Function AB() As Integer
        Return Panes().Count
    End Function

    ''' <summary>
    ''' The pane of a one-based row.
    ''' </summary>
    Public Function BB(ByVal row As Integer) As FC
        Return Panes()(row - 1)
    End Function

    ''' <summary>
    ''' Number of columns (document panes) of a one-based row.
    ''' </summary>
    Public Function DB(ByVal row As Integer) As Integer
        Return DocPanes(row).Count
    End Function

    ''' <summary>
    ''' Document pane at a one-based row and column.
    ''' </summary>
    Public Function CB(ByVal row As Integer, ByVal col As Integer) As FC
        Return DocPanes(row)(col - 1)
    End Function

#End Region

#Region " after loading "

    ''' <summary>
    ''' Drops every item of the loaded document named name (its tab, views and panels), keeping
    ''' the document pane, so that the document can be loaded again.
    ''' </summary>
    Public Sub HB(ByVal name As String)
        Dim doc As DC = N(name, False)
        If doc Is Nothing Then Return
        For index As Integer = Count - 1 To 0 Step -1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item IsNot doc AndAlso DocumentOf(item) Is doc Then
                RemoveAt(index)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Views and panels take over their parent's properties through DC.ZB.
    ''' </summary>
    Public Sub JB()
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item.OB() = DC.f.J Or item.OB() = DC.f.M Then
                DC.ZB(item, S(item))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Views and panels get their links to the document's tab and their parent through DC.AC.
    ''' </summary>
    Public Sub IB()
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            If item.OB() = DC.f.J Or item.OB() = DC.f.M Then
                DC.AC(item, S(item), TabOf(item))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each item hands its node back to its parent through DC.BC (which acts for views).
    ''' </summary>
    Public Sub KB()
        For index As Integer = 0 To Count - 1
            Dim item As DC = CType(GetByIndex(index), DC)
            Dim parent As DC = S(item)
            If parent IsNot Nothing Then
                DC.BC(item, parent)
            End If
        Next
    End Sub

#End Region

End Class
