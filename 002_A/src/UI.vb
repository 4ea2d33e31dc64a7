''' <summary>
''' String and byte helpers of the licence code: emptiness (Y), hexadecimal text (IB, NB),
''' grouping (YB), range comparison (VB), the stored-settings field separator (N) with its escape
''' pair (AC, BC), and resource images (U).
''' </summary>
Friend NotInheritable Class UI

    ''' <summary>
    ''' Field separator of the stored settings that SI writes and RI.W splits.
    ''' </summary>
    Friend Const N As String = "`"

    ''' <summary>
    ''' True for Nothing and for an empty string.
    ''' </summary>
    Friend Shared Function Y(ByVal text As String) As Boolean
        Return text Is Nothing OrElse text.Length = 0
    End Function

    ''' <summary>
    ''' Reads hexadecimal text, two digits a byte; white space is skipped. Any other character or an
    ''' odd digit count throws FormatException.
    ''' </summary>
    Friend Shared Function IB(ByVal text As String) As Byte()
        Dim digits As New System.Text.StringBuilder()
        For Each c As Char In text
            If Char.IsWhiteSpace(c) Then Continue For
            If Uri.IsHexDigit(c) Then
                digits.Append(c)
            Else
                Throw New FormatException("not a hexadecimal digit: " & c)
            End If
        Next
        If digits.Length Mod 2 <> 0 Then Throw New FormatException("odd number of hexadecimal digits")
        Dim result(digits.Length \ 2 - 1) As Byte
        For index As Integer = 0 To result.Length - 1
            result(index) = Convert.ToByte(digits.ToString(index * 2, 2), 16)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Upper-case hexadecimal text of the bytes, two digits each.
    ''' </summary>
    Friend Shared Function NB(ByVal data As Byte()) As String
        Dim sb As New System.Text.StringBuilder(data.Length * 2)
        For Each b As Byte In data
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Puts separator between groups of size characters: ("ABCDEF", "-", 4) gives "ABCD-EF".
    ''' </summary>
    Friend Shared Function YB(ByVal text As String, ByVal separator As String, ByVal size As Integer) As String
        Dim sb As New System.Text.StringBuilder()
        For index As Integer = 0 To text.Length - 1 Step size
            If index > 0 Then sb.Append(separator)
            sb.Append(text.Substring(index, Math.Min(size, text.Length - index)))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' True when count bytes of first from firstOffset equal those of second from secondOffset;
    ''' False when either array is too short.
    ''' </summary>
    Friend Shared Function VB(ByVal first As Byte(), ByVal firstOffset As Integer, ByVal second As Byte(), ByVal secondOffset As Integer, ByVal count As Integer) As Boolean
        If first Is Nothing OrElse second Is Nothing Then Return False
        If first.Length - firstOffset < count OrElse second.Length - secondOffset < count Then Return False
        For index As Integer = 0 To count - 1
            If first(firstOffset + index) <> second(secondOffset + index) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Escapes a settings field so it holds no bare separator and doesn't end in the escape mark:
    ''' "~" becomes "~t" and the separator "~" plus separator. BC reverses it.
    ''' </summary>
    Friend Shared Function AC(ByVal text As String) As String
        If text Is Nothing Then Return Nothing
        Return text.Replace("~", "~t").Replace(N, "~" & N)
    End Function

    Friend Shared Function BC(ByVal text As String) As String
        If text Is Nothing Then Return Nothing
        Dim sb As New System.Text.StringBuilder(text.Length)
        Dim index As Integer = 0
        While index < text.Length
            Dim c As Char = text.Chars(index)
            If c = "~"c AndAlso index + 1 < text.Length Then
                Dim nextChar As Char = text.Chars(index + 1)
                If nextChar = "t"c Then
                    sb.Append("~"c)
                    index += 2
                    Continue While
                ElseIf nextChar = N.Chars(0) Then
                    sb.Append(nextChar)
                    index += 2
                    Continue While
                End If
            End If
            sb.Append(c)
            index += 1
        End While
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' An image of the resource library by file name, or Nothing.
    ''' </summary>
    Friend Shared Function U(ByVal name As String) As Object
        Return Telsavex.mc.Res.cmcgRes2.mcGetResourceImage(name)
    End Function

End Class
