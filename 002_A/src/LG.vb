Imports System.Windows.Forms

''' <summary>
''' AnchorStyles values are bit flags, so each preset Or-combines single sides. AllSides, for
''' example, makes a control stretch with its parent in both directions.
''' </summary>
Public Class LG

    ' Anchor constants
    Private Shared BottomAnchor As AnchorStyles = AnchorStyles.Bottom
    Private Shared LeftAnchor As AnchorStyles = AnchorStyles.Left
    Private Shared RightAnchor As AnchorStyles = AnchorStyles.Right
    Private Shared TopAnchor As AnchorStyles = AnchorStyles.Top
    ''' <summary>
    ''' Shared initializers run in declaration order, so the single-side fields must stay above the
    ''' presets. If they came later, the presets would combine zeros. The presets are not ReadOnly,
    ''' so they can be reassigned at run time.
    ''' </summary>
    Public Shared BottomLeft As AnchorStyles = BottomAnchor Or LeftAnchor
    Public Shared BottomRight As AnchorStyles = BottomAnchor Or RightAnchor
    Public Shared TopLeft As AnchorStyles = TopAnchor Or LeftAnchor
    Public Shared TopRight As AnchorStyles = TopAnchor Or RightAnchor
    Public Shared TopBottom As AnchorStyles = TopAnchor Or BottomAnchor
    Public Shared LeftRight As AnchorStyles = LeftAnchor Or RightAnchor
    Public Shared TopLeftRight As AnchorStyles = TopAnchor Or LeftAnchor Or RightAnchor
    Public Shared BottomLeftRight As AnchorStyles = BottomAnchor Or LeftAnchor Or RightAnchor
    Public Shared LeftTopBottom As AnchorStyles = LeftAnchor Or TopAnchor Or BottomAnchor
    Public Shared RightTopBottom As AnchorStyles = RightAnchor Or TopAnchor Or BottomAnchor
    Public Shared AllSides As AnchorStyles = TopAnchor Or BottomAnchor Or LeftAnchor Or RightAnchor

End Class
