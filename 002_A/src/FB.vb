''' <summary>
''' Navigation holder: stacks its BB tabs top to bottom. A closed tab keeps only its caption; the
''' height left over is shared among the open tabs by the percentages of the table given to BB. The
''' table's row is the open pattern, the first tab being the highest bit: with three tabs, row 5
''' (first and third open) of (67, 0, 33) gives the first tab two thirds and the third one third.
''' </summary>
Public Class FB
    Inherits System.Windows.Forms.Panel

    Private myTabCount As Integer = 0
    Private myHeights As Short(,) = Nothing

    ''' <summary>
    ''' Left and right margin.
    ''' </summary>
    Public V As Integer = 0
    ''' <summary>
    ''' Top margin.
    ''' </summary>
    Public W As Integer = 0
    ''' <summary>
    ''' Bottom margin.
    ''' </summary>
    Public Y As Integer = 0
    ''' <summary>
    ''' Gap between two tabs.
    ''' </summary>
    Public CD As Integer = 0

    ''' <summary>
    ''' Sets the number of tabs and the height table: one row per open pattern (2 ^ tabCount
    ''' rows), one percentage per tab.
    ''' </summary>
    Public Sub BB(ByVal tabCount As Integer, ByVal heights As Short(,))
        Me.myTabCount = tabCount
        Me.myHeights = heights
        Me.PerformLayout()
    End Sub

    Private Function Tabs() As List(Of BB)
        Dim result As New List(Of BB)
        For Each ctrl As Control In Me.Controls
            If (TypeOf ctrl Is BB) Then
                result.Add(CType(ctrl, BB))
            End If
        Next
        Return result
    End Function

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If (TypeOf e.Control Is BB) Then
            AddHandler CType(e.Control, BB).E, AddressOf Tab_Toggled
        End If
    End Sub

    ''' <summary>
    ''' Runs after adding, resizing and scaling, so the tabs always fit the holder.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Me.LayoutTabs()
    End Sub

    Private Sub Tab_Toggled(ByVal sender As BB)
        Me.PerformLayout()
    End Sub

    Private Sub LayoutTabs()
        If (Me.myHeights Is Nothing) Then
            Exit Sub
        End If

        Dim allTabs As List(Of BB) = Me.Tabs()
        Dim count As Integer = Math.Min(allTabs.Count, Me.myTabCount)
        If (count = 0) Then
            Exit Sub
        End If

        ' Tabs not added yet count as closed.
        Dim row As Integer = 0
        Dim free As Integer = Me.ClientSize.Height - Me.W - Me.Y - (count - 1) * Me.CD
        For i As Integer = 0 To count - 1
            If (allTabs(i).JB) Then
                row = row Or (1 << (Me.myTabCount - 1 - i))
            End If
            free -= allTabs(i).CB
        Next
        If (free < 0) Then
            free = 0
        End If

        Dim top As Integer = Me.W
        Dim width As Integer = Me.ClientSize.Width - 2 * Me.V
        For i As Integer = 0 To count - 1
            Dim h As Integer = allTabs(i).CB
            If (allTabs(i).JB) Then
                h += (free * Me.myHeights(row, i)) \ 100
            End If
            allTabs(i).SetBounds(Me.V, top, width, h)
            top += h + Me.CD
        Next
    End Sub

End Class
