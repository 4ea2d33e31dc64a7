Namespace Global.Telsavex.mc

    ''' <summary>
    ''' Punctuation the menu bar YB builds its captions and item tags with.
    ''' </summary>
    Public NotInheritable Class mccConst

        Public Const COLON As String = ":"
        Public Const ENDBRACKET As String = ")"
        ''' <summary>
        ''' Joins the flag text and the chapter key in a chapter entry's tag; one character long.
        ''' </summary>
        Public Const C_TOC_NODE_PATH_SEPARATOR As String = ":"
        ''' <summary>
        ''' Put around the number of selected bookmarks after a node title, as OF.DG does.
        ''' </summary>
        Public Const MSG_SEL_FOLLOW1 As String = " ("
        Public Const MSG_SEL_FOLLOW2 As String = ")"

        Private Sub New()
        End Sub

    End Class

End Namespace
