Public Class LegendLayout
    ''' <summary>
    ''' Offset is read only while the shared fields below are initialized, in declaration order,
    ''' when the type is first initialized. Changing it later does not move LegendTop or the other
    ''' derived values.
    ''' </summary>
    Public Shared Offset As Integer = 0

#Region "IMPLEMENTATION"

    Private Shared DottedSpace As Integer = 2 ' space between top of legend and +form+ (number of dotted lines)
    Private Shared DottedHeight As Integer = 3 ' height of the dotted lines
    Private Shared TopDottedHeight As Integer = 9 ' height of the top dotted lines
    Private Shared BottomLineHeight As Integer = 7 ' height of the bottom lines

    Public Structure LegendBox
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure


    ''' <summary>
    ''' With Offset 0, LegendTop is 10, LegendHeight is 8 and LegendBottom is 18.
    ''' </summary>
    Public Shared LegendTop As Integer = TopDottedHeight + Offset + 1  ' top of Legend
    Private Shared LegendHeight As Integer = BottomLineHeight + Offset + 1  ' legend height
    Public Shared LegendBottom As Integer = (LegendTop + LegendHeight)    ' bottom of Legend

    Public Shared TopLineTop As Integer = TopDottedHeight + Offset  ' top of the top line
    Public Shared BottomLineTop As Integer = BottomLineHeight + Offset  ' top of the bottom line
    ''' <summary>
    ''' With Offset 0 this is 9 + 7 = 16, and FirstDottedTop and FirstDottedBottom are 2 and 3.
    ''' </summary>
    Public Shared BottomLineBottom As Integer = TopLineTop + BottomLineTop  ' bottom of the bottom line

    Public Shared FirstDottedTop As Integer = DottedSpace + Offset  ' top of the first dotted line
    Public Shared FirstDottedBottom As Integer = DottedHeight + Offset  ' bottom of the first dotted line

    Public Shared Spacing As Integer = 5
    Public Shared StartPos As Integer = 0

#End Region

End Class
