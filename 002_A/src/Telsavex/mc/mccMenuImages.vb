Namespace Global.Telsavex.mc

    ''' <summary>
    ''' File names of the menu images that cmcgRes2.mcGetResourceImage loads from the resource
    ''' library.
    ''' </summary>
    Public NotInheritable Class mccMenuImages

        Public Const imcTocClosed As String = "TocClosed.gif"
        Public Const imcWindowTitleExit As String = "WindowTitleExit.gif"
        Public Const imcWindowTitleMinimize As String = "WindowTitleMinimize.gif"

        Private Sub New()
        End Sub

    End Class

End Namespace
