''' <summary>
''' A media item made of other items; LD plays it when one of its items is playable.
''' </summary>
Public Class groupMediaItem
    Inherits abstractMediaItem

    Protected items As New List(Of abstractMediaItem)

    Public Overrides Function GetMediaType() As enMediaType
        Return enMediaType.Multi
    End Function

    Public Function GetItems() As List(Of abstractMediaItem)
        Return items
    End Function

End Class
