''' <summary>
''' An item whose sound LD plays: an article (DC) is one, with one voice file per page. LD builds
''' the voice path from the item's hierarchy name and asks the type whether it is playable.
''' </summary>
Public MustInherit Class abstractMediaItem

    Public Enum enMediaType
        Sound
        Movie
        Animation
        Multi
    End Enum

    ''' <summary>
    ''' An article's media is its narration, so items are sound unless a subclass says otherwise.
    ''' </summary>
    Public Overridable Function GetMediaType() As enMediaType
        Return enMediaType.Sound
    End Function

    ''' <summary>
    ''' Folder of the item's voice files below the project's media folder; empty puts them
    ''' directly in it.
    ''' </summary>
    Public Overridable Function GetHierarchyName() As String
        Return ""
    End Function

End Class
