''' <summary>
''' Text for a frame index, as DatasetItem puts it in the display unit of a kind DC.f.C entry
''' (history, bookmarks, search hits on a frame page).
''' </summary>
Public Class PD

    Public Shared Function AB(ByVal A As Integer) As String
        Return CStr(A)
    End Function

End Class
