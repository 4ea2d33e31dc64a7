Imports System
Imports System.IO
Imports System.Reflection

Friend Class StringsRes
    Friend Shared ReadOnly _Strings As Byte()
    ''' <summary>
    ''' Runs once before any shared member is first used; the manifest resource name is
    ''' Base64-decoded as UTF-8 before the stream is opened.
    ''' </summary>
    Shared Sub New()
        If _Strings Is Nothing Then
            Dim asm_name As String = "bWMyJA=="
            Dim ASS As Byte() = System.Convert.FromBase64String(asm_name)
            asm_name = System.Text.Encoding.UTF8.GetString(ASS, 0, ASS.Length)

            Dim str_stream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(asm_name)
            _Strings = DM.O(0, str_stream)
        End If
    End Sub

    ''' <summary>
    ''' Each entry is a length prefix followed by that many bytes of UTF-16LE text, and p_Idx is the
    ''' byte offset of the prefix.
    ''' </summary>
    Friend Shared Function GetString(ByVal p_Idx As Integer) As String
        Dim nLen As Integer = 0

        If ((_Strings(p_Idx) And &H80) = 0) Then
            nLen = _Strings(p_Idx)
            p_Idx = p_Idx + 1
        ElseIf ((_Strings(p_Idx) And &H40) = 0) Then
            nLen = (_Strings(p_Idx) And &H7F) << 8
            nLen = nLen Or _Strings(p_Idx + 1)
            p_Idx = p_Idx + 2
        Else
            nLen = (_Strings(p_Idx) And &H3F) << 24
            nLen = nLen Or (CInt(_Strings(p_Idx + 1)) << 16)
            nLen = nLen Or (CInt(_Strings(p_Idx + 2)) << 8)
            nLen = nLen Or _Strings(p_Idx + 3)
            p_Idx = p_Idx + 4
        End If


        If (nLen < 1) Then
            Return String.Empty
        End If

        Dim sRet As String = System.Text.Encoding.Unicode.GetString(_Strings, p_Idx, nLen)
        Return System.String.Intern(sRet)
    End Function
End Class
