''' <summary>
''' A group whose items are the files of one piece of media, played as numbered files.
''' </summary>
Public Class multiMediaItem
    Inherits groupMediaItem

    Public Function GetFileCount() As Integer
        Return items.Count
    End Function

End Class
