''' <summary>
''' Spacing around a laid-out control.
''' </summary>
Public Class QG

    ''' <summary>
    ''' Margin in pixels between a media box and the control it holds (1, as in the designers of
    ''' HD and JD: a 150 by 35 box holds a 148 by 33 viewer at (1, 1)).
    ''' </summary>
    Public Shared A As Integer = 1

    ''' <summary>
    ''' Spacing on each side: A top, C bottom, D left, E right.
    ''' </summary>
    Public Structure PG
        Public A As Integer
        Public C As Integer
        Public D As Integer
        Public E As Integer
    End Structure

End Class
