''' <summary>
''' Content item that carries a mark: GC reads it and HC sets it. WF.MarkRows marks the document
''' panes that are available and their panes, ZB clears the mark of a document that failed to load,
''' and only marked documents are loaded and can be opened (FG.OF).
''' </summary>
Public Class FC
    Inherits DC

    Private m_Marked As Boolean = False

    Public Sub New(ByVal A As DC.f, ByVal C As String, ByVal D As String, ByVal E As Xml.XmlNode)
        MyBase.New(A, C, D, E)
    End Sub

    Public Function GC() As Boolean
        Return m_Marked
    End Function

    Public Sub HC(ByVal A As Boolean)
        m_Marked = A
    End Sub

End Class
