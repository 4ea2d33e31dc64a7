Imports System.Xml
Imports System.Xml.XPath

Public Class MC
    Inherits GC

    Private disposed As Boolean = False
    ''' <summary>
    ''' Items read from the node; every ReadNode replaces the list, and disposal empties and
    ''' releases it.
    ''' </summary>
    Protected LB As EntryList

    Public Sub New(ByVal name As String, ByVal text As String, ByVal node As XmlNode, ByVal flag As Boolean)
        MyBase.New(Global.A.DC.f.M, name, text, node)
        ' BB is only ever set to False here, so a True flag keeps the value the base gave it.
        If Not flag Then
            Me.BB = flag
        End If
        Me.LB = Nothing
        ReadNode(node)
    End Sub

#Region "   Instance Methods ... "

    Public Function XC() As Integer
        Return Me.LB.Count
    End Function

    ''' <summary>
    ''' index is one-based, so 1 returns item 0, and 0 or below returns an empty string.
    ''' </summary>
    Public Function YC(ByVal index As Integer) As String
        index = index - 1
        If index >= 0 Then
            Return Me.LB.Item(index).J()
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same one-based mapping as YC, but returns Nothing rather than an empty string
    ''' for index 0 or below.
    ''' </summary>
    Public Function ZC(ByVal index As Integer) As String
        index = index - 1
        If index >= 0 Then
            Return Me.LB.Item(index).M()
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The base processes the node first; then the item list is replaced and the node text is
    ''' appended to AB again.
    ''' </summary>
    Public Overloads Sub MB(ByVal node As XmlNode)
        MyBase.MB(node)
        If Me.LB IsNot Nothing Then
            DisposeItems()
        End If
        Me.LB = Nothing
        ReadNode(node)
    End Sub

    ''' <summary>
    ''' Builds a new list with one LC per node matching OH.GB. When nothing matches, one LC is
    ''' built from parent itself, so the list always holds at least one item.
    ''' </summary>
    Private Sub ReadItems(ByVal parent As XmlNode)
        Me.LB = New EntryList()
        Dim item As LC
        Dim hasNodes As Boolean
        Dim nodes As XmlNodeList = parent.SelectNodes(OH.GB)
        hasNodes = True
        If nodes Is Nothing Then
            hasNodes = False
        ElseIf nodes.Count = 0 Then
            hasNodes = False
        End If
        If hasNodes Then
            For Each node As XmlNode In nodes
                item = New LC()
                item.N(node)
                Me.LB.Add(item)
            Next
        Else
            item = New LC()
            item.N(parent)
            Me.LB.Add(item)
        End If
    End Sub

    Private Sub AddNodeText(ByVal nodes As XmlNodeList)
        If nodes Is Nothing Then
            Return
        End If
        If nodes.Count = 0 Then
            Return
        End If
        ' Appends OH.PI's result to AB; a missing or empty node list leaves AB unchanged.
        AB += OH.PI(nodes)
    End Sub

    Private Sub ReadNode(ByVal node As XmlNode)
        Me.ReadItems(node)
        ' Two queries, each joining an OH path to OH.BB with EM.C(10185), append to AB in this
        ' order.
        Dim nodes As XmlNodeList = node.SelectNodes(OH.DB & EM.C(10185) & OH.BB)
        AddNodeText(nodes)
        nodes = node.SelectNodes(OH.GB & EM.C(10185) & OH.BB)
        AddNodeText(nodes)
    End Sub

#End Region

    Protected Overrides Sub NB(ByVal disposing As Boolean)
        If Not Me.disposed Then
            Try
                If disposing Then
                    Me.ReleaseInnerObjects()
                End If
                Me.disposed = True
            Finally
                MyBase.NB(disposing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Walks from the last item to the first, so removing by index never shifts an item still
    ''' to be visited. Each item is removed from LB before it is disposed.
    ''' </summary>
    Private Sub DisposeItems()
        If Me.LB.Count > 0 Then
            Dim item As LC
            Dim index As Integer
            Dim count As Integer = Me.LB.Count
            For index = count To 1 Step -1
                item = Me.LB.Item(index - 1)
                Me.LB.RemoveAt(index - 1)
                item.Dispose()
                item = Nothing
            Next
        End If
    End Sub

    Private Sub ReleaseInnerObjects()
        DisposeItems()
        Me.LB.Clear()
        Me.LB = Nothing
    End Sub

End Class
