''' <summary>
''' Usage record for one AI: first and last use dates plus three counters. It is read lazily from
''' M.IE and written back through M.JE after every change as a fixed 28-byte block.
''' </summary>
Friend Class QI

  ''' <summary>
  ''' The earliest date a FileTime holds, so ToBytes can store it.
  ''' </summary>
  Private Shared emptyDate As DateTime = DateTime.FromFileTime(0)
  Friend M As AI

  Public Sub New(ByVal info As AI)
    Me.M = info

  End Sub

  Private firstUseDate As DateTime = DateTime.Now
  Private lastUseDate As DateTime = emptyDate
  Private dayCount As Integer = 0
  Private useCount As Integer = 0
  Private extraCount As Integer = 0

  Private loaded As Boolean = False
  ''' <summary>
  ''' O and S mark that HB raised the day and use counters in this session, so GB can take each back
  ''' once. U caches IB: -1 means not yet computed, 1 means True and 0 means False.
  ''' </summary>
  Friend O As Boolean = False
  Friend S As Boolean = False
  Friend U As Integer = -1

  Private Sub EnsureLoaded()
    If Not Me.loaded Then
      W()
      Me.loaded = True
    End If
  End Sub


  Friend ReadOnly Property Z() As DateTime
    Get
      Me.EnsureLoaded()
      Return Me.firstUseDate
    End Get
  End Property

  Friend ReadOnly Property AB() As DateTime
    Get
      Me.EnsureLoaded()
      Return lastUseDate
    End Get
  End Property

  Friend Property BB() As Integer
    Get
      Me.EnsureLoaded()
      Return dayCount
    End Get
    Set(ByVal value As Integer)
      Me.EnsureLoaded()
      dayCount = value
      Dim b As Boolean = Me.V()
    End Set
  End Property

  Friend Property CB() As Integer
    Get
      Me.EnsureLoaded()

      Return useCount
    End Get
    Set(ByVal value As Integer)
      Me.EnsureLoaded()

      useCount = value
      Me.V()


    End Set
  End Property
  Friend Property DB() As Integer
    Get
      Me.EnsureLoaded()
      ' Counts calendar days with the first-use day as day 1, so a first use yesterday gives 2. A
      ' first-use date after today yields 32767.
      Dim ts As TimeSpan = DateTime.Now.Date - Me.Z.Date
      Dim days As Integer = 0

      If (ts.Days < 0) Then
        days = 32767
      Else
        days = (ts.Days + 1)
      End If
      Return days
    End Get

    Set(ByVal value As Integer)
      Me.EnsureLoaded()
      ' Sets the first-use date back by value days from now, so the getter then returns value + 1;
      ' assigning 0 gives 1.
      Me.firstUseDate = DateTime.Now.AddDays(-value)
      Me.V()

    End Set
  End Property


  Friend Property EB() As Integer
    Get
      Me.EnsureLoaded()
      Return extraCount
    End Get
    Set(ByVal value As Integer)
      Me.EnsureLoaded()
      extraCount = value
      Dim b As Boolean = Me.V()

    End Set
  End Property


  Public Sub FB()


    ' Restarts the record with now as first use and every counter at zero, then saves it.
    firstUseDate = DateTime.Now
    lastUseDate = emptyDate
    dayCount = 0
    useCount = 0
    extraCount = 0

    Dim b As Boolean = Me.V()

  End Sub

  Friend Overridable Function V() As Boolean
    Dim data() As Byte = Me.ToBytes()
    If data IsNot Nothing Then
      Me.M.JE(data)

    End If
    Return False
  End Function

  Friend Overridable Sub W()

    ' loaded is set before reading so the EnsureLoaded calls reached through IB don't start a
    ' second load.
    Me.loaded = True

    Dim data() As Byte = Me.M.IE()
    If data IsNot Nothing Then
      Me.FromBytes(data)
    Else
      ' With nothing stored yet, the fresh defaults are written out at once.
      Dim b As Boolean = Me.V()

    End If
    ' When IB is True, every counter is forced to 32767 and the first-use date set to emptyDate,
    ' in memory only, since no save follows here.
    If IB = True Then
      useCount = 32767
      dayCount = 32767
      extraCount = 32767
      firstUseDate = emptyDate

    End If


  End Sub
  Friend Sub GB()

    ' reset current click count if it the second time log is iniatated after app launch

    If Me.O Then
      O = False
      dayCount = dayCount - 1
      ' Putting the last-use date a day before first use makes the next HB see a new day and count
      ' it again.
      lastUseDate = firstUseDate.AddDays(-1)

    End If
    If S Then
      S = False
      useCount = useCount - 1

    End If

    Dim b As Boolean = Me.V()

  End Sub

  Friend Sub HB()

    ' Nothing is counted once IB is True.
    If Me.IB Then
      Return
    End If
    Dim nowDate As DateTime = DateTime.Now

    ' update import counter
    If useCount < 32767 Then
      useCount = useCount + 1
      S = True
    End If

    ' The day counter moves only on the first call of each calendar day. lastUseDate still moves
    ' to the new day when the counter is already at 32767.
    If Not nowDate.Date = lastUseDate.Date Then
      If dayCount < 32767 Then
        O = True
        dayCount = dayCount + 1

      End If
      lastUseDate = nowDate
    End If
    Dim b As Boolean = Me.V()

  End Sub
  Friend ReadOnly Property IB() As Boolean
    Get
      If Me.U = -1 Then

        ' Computed once per instance, so later clock changes are not checked again.
        Me.U = If(Me.JB(), 1, 0)
      End If
      Return Me.U = 1

    End Get
  End Property

  Friend Function JB() As Boolean
    Me.EnsureLoaded()
    ' When M.YG is False the check is off and the result is always False.
    If Me.M.YG = False Then
      Return False
    End If

    ' A stored first-use or last-use date later than the current clock means the clock now reads
    ' earlier than when those dates were recorded.
    Dim now As DateTime = DateTime.Now

    ' been messed with negatice clock changed         

    If Me.firstUseDate > now OrElse lastUseDate > now Then
      Return True
    End If

    Return False
  End Function
  Private Function ToBytes() As Byte()
    ' Layout: bytes 0-7 hold first use and 8-15 last use as FileTime values, then the day, use and
    ' extra counts as 4-byte integers at 16, 20 and 24, in BitConverter's machine byte order.
    Dim buffer(27) As Byte
    Dim offset As Integer = 0

    Dim part() As Byte = BitConverter.GetBytes(Me.firstUseDate.ToFileTime())
    part.CopyTo(buffer, offset)
    offset = offset + 8

    part = BitConverter.GetBytes(lastUseDate.ToFileTime())
    part.CopyTo(buffer, offset)
    offset = offset + 8

    part = BitConverter.GetBytes((dayCount))
    part.CopyTo(buffer, offset)
    offset = offset + 4

    part = BitConverter.GetBytes(useCount)
    part.CopyTo(buffer, offset)
    offset = offset + 4

    part = BitConverter.GetBytes(extraCount)
    part.CopyTo(buffer, offset)
    offset = offset + 4

    Return buffer
  End Function

  Private Sub FromBytes(ByVal buffer As Byte())
    Dim offset As Integer = 0
    Dim tick As Long = BitConverter.ToInt64(buffer, offset)

    ' FileTime values are stored in UTC and FromFileTime gives back local time. The buffer must
    ' hold at least 28 bytes in the ToBytes layout.
    Me.firstUseDate = Date.FromFileTime(tick)
    offset = offset + 8

    tick = BitConverter.ToInt64(buffer, offset)

    lastUseDate = Date.FromFileTime(tick)
    offset = offset + 8

    dayCount = BitConverter.ToInt32(buffer, offset)

    offset = offset + 4
    useCount = BitConverter.ToInt32(buffer, offset)
    offset = offset + 4

    extraCount = BitConverter.ToInt32(buffer, offset)

    offset = offset + 4

  End Sub

End Class
