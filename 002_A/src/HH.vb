Public Class HH

    Public Shared Sub A(ByVal value As Boolean)
    End Sub

    Public Shared Sub C(ByVal value As ContentAlignment)
    End Sub

    ''' <summary>
    ''' D always returns Nothing, and every other member has an empty body, so calls to HH
    ''' change no state.
    ''' </summary>
    Public Shared Function D() As Control
        Return Nothing
    End Function

    Public Shared Sub E(ByVal value As Control)
    End Sub

    Public Shared Sub I()
    End Sub

End Class
