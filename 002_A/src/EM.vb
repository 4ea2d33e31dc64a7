''' <summary>
''' The program's hidden string table: C(n) is the text at byte offset n, read through StringsRes.
''' </summary>
Friend Module EM

    Public Function C(ByVal n As Integer) As String
        Return StringsRes.GetString(n)
    End Function

End Module
