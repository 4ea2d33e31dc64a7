''' <summary>
''' Typed list of LC entries kept in CollectionBase's inner List.
''' </summary>
Public Class EntryList
    Inherits CollectionBase

    Public Sub Add(ByVal entry As LC)
        ' The index List.Add returns is discarded.
        Dim B As Integer = List.Add(entry)
    End Sub
    ''' <summary>
    ''' An out-of-range position raises IndexOutOfRangeException here, as it also does in Item,
    ''' before the base list is touched.
    ''' </summary>
    Public Shadows Sub RemoveAt(ByVal position As Integer)
        If position >= Me.Count Or position < 0 Then
            Throw New IndexOutOfRangeException(EM.C(2515))
        End If

        MyBase.List.RemoveAt(position)

    End Sub
    Public Function Item(ByVal position As Integer) As LC
        If position >= Me.Count Or position < 0 Then
            Throw New IndexOutOfRangeException(EM.C(2515))
        End If

        Return CType(MyBase.List.Item(position), LC)

    End Function
    Public Shadows Sub Insert(ByVal position As Integer, ByVal entry As LC)
        MyBase.List.Insert(position, entry)
    End Sub
    Public Shadows Sub CopyTo(ByVal target As System.Array, ByVal startIndex As Integer)
        MyBase.List.CopyTo(target, startIndex)
    End Sub
    ''' <summary>
    ''' Returns -1 when entry is not in the list.
    ''' </summary>
    Public Overloads Function IndexOf(ByVal entry As LC) As Integer
        Return MyBase.List.IndexOf(entry)
    End Function
End Class
