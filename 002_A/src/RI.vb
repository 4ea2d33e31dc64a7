''' <summary>
''' String settings kept in the Hashtable C and stored through A, with GE reading and HE writing.
''' They are stored as alternating key and value fields in the SI format.
''' </summary>
Friend Class RI 

  Friend A As AI
  Friend C As New System.Collections.Hashtable
  Private loaded As Boolean = False

  Public Sub New(ByVal info As AI)
    Me.A = info

  End Sub
  Private Sub EnsureLoaded()


    If Not loaded Then
      I()
      loaded = True
    End If

  End Sub

  Public Sub M()
    E()
  End Sub
  Friend Overridable Function E() As Boolean

    Dim data() As Byte = Me.ToBytes()
    ' SI.M gives Nothing when no field was written, so an empty table is saved as a zero-length
    ' array.
    If data Is Nothing Then
      data = New Byte() {}
    End If
    If data IsNot Nothing Then
      Me.A.HE(data)
    End If
    Return False   ' false no need 

  End Function

  Friend Overridable Sub I()

    loaded = True

    Dim data() As Byte = Me.A.GE()

    ' Missing or empty stored data leaves C as it was.
    If data IsNot Nothing AndAlso data.Length > 0 Then
      Me.FromBytes(data)
    End If


  End Sub

  Friend Sub N()
    Dim b As Boolean = Me.E()

  End Sub

  Friend Sub O()

    Me.EnsureLoaded()
  End Sub
  Friend Sub S()
    Dim b As Boolean = Me.E()

  End Sub

  Private Function ToBytes() As Byte()

    Dim writer As New SI
    For Each key As String In Me.C.Keys

      writer.J(key.ToString())
      Dim value As Object = Me.C.Item(key)
      ' A Nothing value is written as a bare separator, which W reads back as Nothing.
      writer.J(If(value IsNot Nothing, value.ToString(), Nothing))

    Next
    Return writer.M()

  End Function

  Private Sub FromBytes(ByVal data() As Byte)
    Me.C.Clear()
    If data IsNot Nothing Then
      Dim text As String = System.Text.Encoding.UTF8.GetString(data, 0, data.Length)
      Dim parts As ArrayList = W(text)
      Dim index As Integer = 0

      While index < parts.Count
        ' Parts are taken in pairs: the even one is the key and the next one its value.
        Me.C.Item(parts.Item(index)) = parts.Item(index + 1)
        index = index + 2
      End While
    End If

  End Sub

  ''' <summary>
  ''' Splits on backticks. A backtick right after a tilde is not a separator, so scanning moves past
  ''' it and the field goes on. Each field goes through UI.BC, the counterpart of the UI.AC that
  ''' SI.J applies. For example, two backticks followed by x give Nothing, Nothing and UI.BC of x.
  ''' </summary>
  Friend Shared Function W(ByVal text As String) As ArrayList
    Dim parts As New ArrayList()
    If text Is Nothing OrElse text.Length = 0 Then
      Return parts
    End If

    Dim pos As Integer = 0
    Dim start As Integer = pos
    While pos < text.Length
      Dim sep As Integer = text.IndexOf("`"c, pos)
      If sep = -1 Then
        Dim s As String = text.Substring(pos, text.Length - pos)

        s = UI.BC(s)
        Dim lastAdded As Integer = parts.Add(s)
        Exit While
      End If

      If sep > 0 AndAlso text.Chars(sep - 1) = "~"c Then
        pos = (sep + 1)
      Else
        If sep = start Then
          Dim added As Integer = parts.Add(Nothing)
        Else
          Dim s As String = text.Substring(start, sep - start)
          s = UI.BC(s)
          ' Reverses SI.J's marker mapping: the marker becomes an empty string, and the substitute
          ' EM.C(75903) becomes the marker again.
          If s = EM.C(53852) Then
            s = String.Empty
          ElseIf s = EM.C(75903) Then
            s = EM.C(53852)
          End If

          Dim added As Integer = parts.Add(s)
        End If
        pos = (sep + 1)
        start = pos
      End If
    End While

    Return parts
  End Function

End Class
