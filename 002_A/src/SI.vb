Imports System.IO

''' <summary>
''' Builds stored settings text: J appends one field and a separator to stream A, and M returns the
''' bytes, caching them in C. D is a reusable encoding buffer.
''' </summary>
Friend Class SI

  Friend A As MemoryStream
  Friend C() As Byte
  Friend D(199) As Byte

  Friend Sub New()
    A = New MemoryStream()

  End Sub

  Private Shared separatorBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(UI.N)

  Private Shared emptyMarkerBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(EM.C(53852))

  Friend Sub J(ByVal value As String)
    ' Nothing becomes an empty field, written as the separator alone.
    If value Is Nothing Then
      Me.A.Write(SI.separatorBytes, 0, SI.separatorBytes.Length)
      Return
    End If
    If value.Length = 0 Then
      Me.A.Write(SI.emptyMarkerBytes, 0, SI.emptyMarkerBytes.Length)
      Me.A.Write(SI.separatorBytes, 0, SI.separatorBytes.Length)
      Return
    End If
    ' A value equal to the marker is written as EM.C(75903), so it is not read back as an empty
    ' string.
    If value.Length = 1 Then
      If value = EM.C(53852) Then
        value = EM.C(75903)
      End If
    End If
    value = UI.AC(value)
    Dim byteCount As Integer = System.Text.Encoding.UTF8.GetByteCount(value)
    If byteCount > Me.D.Length Then
      ' The buffer at least doubles: a 450-byte value with a 200-byte buffer gets 450 bytes, and a
      ' 300-byte one gets 400.
      Me.D = New Byte(System.Math.Max(byteCount, Me.D.Length * 2) - 1) {}
    End If
    Dim written As Integer = System.Text.Encoding.UTF8.GetBytes(value, 0, value.Length, Me.D, 0)
    Me.A.Write(Me.D, 0, written)
    Me.A.Write(SI.separatorBytes, 0, SI.separatorBytes.Length)
  End Sub

  Friend Function M() As Byte()
    ' Once C is set, later J calls don't change the result; N sets C directly.
    If Not (Me.C Is Nothing) Then
      Return Me.C
    End If
    If Me.A.Position = 0 Then
      Return Nothing
    End If
    Me.C = Me.A.ToArray()
    Return Me.C
  End Function

  Friend Sub N(ByVal data As Byte())
    Me.C = data
  End Sub


End Class
