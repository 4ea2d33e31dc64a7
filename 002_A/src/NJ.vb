Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Globalization


''' <summary>
''' Simple internal class to record file access,
''' then save it to an XML stream.
''' </summary>
''' <remarks></remarks>
Friend Class NJ

    ''' <summary>
    ''' Time-ordered list of MJ entries. UB appends new entries and searches the list backwards
    ''' to close open ones, and OB writes them in list order.
    ''' </summary>
    Friend A As ArrayList
    ''' <summary>
    ''' Session-level name/value properties, exposed through NB. OB writes them before the
    ''' entries and writes a Nothing value as EM.C(78371).
    ''' </summary>
    Friend C As Hashtable
    ''' <summary>
    ''' Only PB assigns this id, a fresh Guid on every read, so the same file read twice gets
    ''' two different ids.
    ''' </summary>
    Friend D As String
    Private m_Metric As Integer
    ''' <summary>
    ''' Shared end time that marks an entry as still open: SB stores it and TB looks for it.
    ''' Because it is Shared, every NJ instance uses the same marker, which is DateTime.MinValue
    ''' unless it is assigned.
    ''' </summary>
    Friend Shared Y As DateTime
    Friend Z As AI
    Private m_UserName As String = String.Empty
    Private m_OSVersion As String = String.Empty
    Private m_StartTime As DateTime = DateTime.MinValue
    Private m_EndTime As DateTime = DateTime.MinValue
    ''' <summary>
    ''' Kept in step with Z by the VB setter and written as the EM.C(78164) attribute.
    ''' </summary>
    Friend N As String = String.Empty
    Private m_ScreenSize As String = String.Empty
    Private m_AppName As String = String.Empty
    Private m_AppVersion As Single = 0.0F
    Private m_RuntimeVersion As Single = 0.0F

    Public Sub New()
        Me.Initialize()
    End Sub

#Region " PROPERTIES "

    Public ReadOnly Property AB As ArrayList
        Get
            Return Me.A
        End Get
    End Property

    Public ReadOnly Property BB As String
        Get
            Return D
        End Get
    End Property

    Public Property CB As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
        End Set
    End Property

    Public Property DB As String
        Get
            Return m_OSVersion
        End Get
        Set(ByVal value As String)
            m_OSVersion = value
        End Set
    End Property

    Public Property EB As DateTime
        Get
            Return Me.m_StartTime
        End Get
        Set(ByVal value As DateTime)
            Me.m_StartTime = value
        End Set
    End Property

    Public Property FB As DateTime
        Get
            Return Me.m_EndTime
        End Get
        Set(ByVal value As DateTime)
            Me.m_EndTime = value
        End Set
    End Property

    Public Property GB As Integer
        Get
            Return Me.m_Metric
        End Get
        Set(ByVal value As Integer)
            Me.m_Metric = value
        End Set
    End Property

    Public Property HB As String
        Get
            Return Me.m_ScreenSize
        End Get
        Set(ByVal value As String)
            Me.m_ScreenSize = value
        End Set
    End Property

    Public Property IB As String
        Get
            Return Me.m_AppName
        End Get
        Set(ByVal value As String)
            Me.m_AppName = value
        End Set
    End Property

    Public Property JB As Single
        Get
            Return Me.m_AppVersion
        End Get
        Set(ByVal value As Single)
            Me.m_AppVersion = value
        End Set
    End Property

    Public Property KB As Single
        Get
            Return m_RuntimeVersion
        End Get
        Set(ByVal value As Single)
            m_RuntimeVersion = value
        End Set
    End Property

#End Region

    Private Sub Initialize()
        Me.A = New ArrayList()
        Me.C = New Hashtable()
        m_OSVersion = Environment.OSVersion.ToString()
        m_UserName = Environment.UserName
        ' When WI.A returns a non-empty array, its Base64 form replaces the name. If it
        ' returns Nothing or an empty array, Environment.UserName is kept as is.
        Dim hash As Byte() = WI.A(m_UserName, 32771UI)
        If hash IsNot Nothing AndAlso hash.Length > 0 Then
            m_UserName = Convert.ToBase64String(hash)
        End If
        Dim bounds As Rectangle
        ' One Try covers both steps, so if TJ.EB throws, m_Metric stays 0 and the screen size
        ' also stays empty.
        Try
            Me.m_Metric = CInt(TJ.EB())
            bounds = Screen.PrimaryScreen.Bounds
            Me.m_ScreenSize = bounds.Width.ToString() & EM.C(78121) & bounds.Height.ToString()
        Catch
        End Try
        m_RuntimeVersion = VersionToSingle(Environment.Version)
        Dim entryAssembly As System.Reflection.Assembly
        Dim assemblyName As System.Reflection.AssemblyName
        ' GetEntryAssembly returns Nothing when there is no managed entry assembly. The
        ' resulting exception is swallowed, and the name and version keep their defaults.
        Try
            entryAssembly = System.Reflection.Assembly.GetEntryAssembly()
            assemblyName = entryAssembly.GetName()
            Me.m_AppName = assemblyName.Name
            Me.m_AppVersion = VersionToSingle(assemblyName.Version)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Packs Major and Minor into one number: a minor below 10 adds one decimal place,
    ''' otherwise two. For 4.5 this gives 4 + 5/10 = 4.5, and for 4.11 it gives 4 + 11/100 =
    ''' 4.11. Build and Revision are dropped, and "/" is floating division.
    ''' </summary>
    Private Function VersionToSingle(ByVal version As Version) As Single
        Dim result As Single = version.Major
        If version.Minor < 10 Then
            result += version.Minor / 10.0F
        Else
            result += version.Minor / 100.0F
        End If
        Return result
    End Function

    Public ReadOnly Property NB As IDictionary
        Get
            Return Me.C
        End Get
    End Property

#Region " Config XML File Read / write "

    ''' <summary>
    ''' Writes UTF-8 XML without a byte order mark: a root element with the session attributes,
    ''' one element per C property, then one element per MJ with nested property elements. Times
    ''' are written as invariant-culture tick counts so that PB restores them exactly. Any
    ''' exception gives False, possibly after partial output.
    ''' </summary>
    Public Function OB(ByVal output As Stream) As Boolean
        Dim vs As VI
        Dim writer As XmlWriter
        Dim entry As DictionaryEntry
        Dim item As MJ
        Dim prop As DictionaryEntry
        Dim propValue As String
        Try
            ' Refreshing first stamps the start on a session that was never touched and sets
            ' the end to now, so the written end time is the save time.
            Me.UpdateTimes()
            vs = New VI(output)
            writer = New XmlTextWriter(vs, New UTF8Encoding(False))
            writer.WriteStartElement(EM.C(78128))
            writer.WriteAttributeString(EM.C(78151), m_UserName)
            writer.WriteAttributeString(EM.C(78164), Me.N)
            writer.WriteAttributeString(EM.C(78203), m_OSVersion)
            writer.WriteAttributeString(EM.C(78208), Me.m_StartTime.Ticks.ToString(CultureInfo.InvariantCulture.NumberFormat))
            writer.WriteAttributeString(EM.C(78227), Me.m_EndTime.Ticks.ToString(CultureInfo.InvariantCulture.NumberFormat))
            writer.WriteAttributeString(EM.C(78242), Me.m_Metric.ToString(CultureInfo.InvariantCulture.NumberFormat))
            writer.WriteAttributeString(EM.C(78267), Me.m_ScreenSize)
            writer.WriteAttributeString(EM.C(27770), Me.m_AppName)
            writer.WriteAttributeString(EM.C(78300), Me.m_AppVersion.ToString(CultureInfo.InvariantCulture.NumberFormat))
            writer.WriteAttributeString(EM.C(78321), m_RuntimeVersion.ToString(CultureInfo.InvariantCulture.NumberFormat))
            ' Session properties and per-entry properties share one element name and the same
            ' key/value attribute names, so PB reads both with the same keys.
            For Each entry In Me.C
                writer.WriteStartElement(EM.C(78342))
                writer.WriteAttributeString(EM.C(78351), TryCast(entry.Key, String))
                writer.WriteAttributeString(EM.C(78360), If(entry.Value IsNot Nothing, entry.Value.ToString(), EM.C(78371)))
                writer.WriteEndElement()
            Next
            For Each item In Me.A
                writer.WriteStartElement(EM.C(78384))
                ' Entry elements reuse the session start and end keys EM.C(78208) and
                ' EM.C(78227); M is the entry's start and D its end.
                writer.WriteAttributeString(EM.C(78351), item.E)
                writer.WriteAttributeString(EM.C(78208), item.M.Ticks.ToString(CultureInfo.InvariantCulture.NumberFormat))
                writer.WriteAttributeString(EM.C(78227), item.D.Ticks.ToString(CultureInfo.InvariantCulture.NumberFormat))
                ' Checks U instead of touching S, because S would allocate an empty table on
                ' entries that have no properties.
                If item.U Then
                    For Each prop In item.S
                        ' A Nothing value leaves out the value attribute entirely, and PB
                        ' reads that back as Nothing.
                        propValue = If(prop.Value IsNot Nothing, prop.Value.ToString(), Nothing)
                        writer.WriteStartElement(EM.C(78342))
                        writer.WriteAttributeString(EM.C(78351), prop.Key.ToString())
                        If propValue IsNot Nothing Then
                            writer.WriteAttributeString(EM.C(78360), propValue)
                        End If
                        writer.WriteEndElement()
                    Next
                End If
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.Flush()
            writer.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds an NJ from XML written by OB. The stream is first loaded into an OJ tree, whose
    ''' synthetic root's first child is the document element. Missing attributes fall back to
    ''' the defaults given. Any exception, including an empty document that leaves session as
    ''' Nothing, makes the result Nothing.
    ''' </summary>
    Friend Shared Function PB(ByVal input As Stream) As NJ
        Dim result As NJ
        Dim vs As VI
        Dim reader As XmlReader
        Dim root, session, child As OJ
        Dim name As String
        Dim startTime, endTime As DateTime
        Dim item As MJ
        Dim prop As OJ
        Dim propValue, key, value As String
        Try
            ' The constructor gathers this machine's details, but every session field is
            ' overwritten below from the file.
            result = New NJ()
            vs = New VI(input)
            ' With DTD processing prohibited, a document containing a DOCTYPE throws while
            ' loading, and PB returns Nothing.
            reader = New XmlTextReader(vs) With {.DtdProcessing = DtdProcessing.Prohibit}
            root = OJ.O(reader)
            session = root.J
            result.D = Guid.NewGuid().ToString(EM.C(43253))
            result.m_UserName = session.U(EM.C(78151), String.Empty)
            result.N = session.U(EM.C(78164), String.Empty)
            result.m_OSVersion = session.U(EM.C(78203), String.Empty)
            result.m_StartTime = session.U(EM.C(78208), DateTime.MinValue)
            ' A missing end time defaults to DateTime.MaxValue and a missing runtime version
            ' to 2.0, unlike the zero and empty defaults around them.
            result.m_EndTime = session.U(EM.C(78227), DateTime.MaxValue)
            result.m_Metric = session.U(EM.C(78242), 0)
            result.m_ScreenSize = session.U(EM.C(78267), String.Empty)
            result.m_AppName = session.U(EM.C(27770), String.Empty)
            result.m_AppVersion = session.U(EM.C(78300), 0.0F)
            result.m_RuntimeVersion = session.U(EM.C(78321), 2.0F)
            For Each child In session.I
                ' Children are told apart by element name, and any other element is ignored.
                If child.A = EM.C(78384) Then
                    name = child.U(EM.C(78351), String.Empty)
                    ' Entry times missing from the file default to the moment of reading.
                    startTime = child.U(EM.C(78208), DateTime.UtcNow)
                    endTime = child.U(EM.C(78227), DateTime.UtcNow)
                    item = New MJ(name, startTime, endTime)
                    ' Each entry gets a fresh Guid id on every read, just like the session id.
                    item.A = Guid.NewGuid().ToString(EM.C(43253))
                    If child.E Then
                        For Each prop In child.I
                            ' Properties without a key are skipped. A property without a value
                            ' attribute is stored with a Nothing value, matching what OB left
                            ' out.
                            name = prop.U(EM.C(78351), CType(Nothing, String))
                            If name IsNot Nothing Then
                                propValue = prop.U(EM.C(78360), CType(Nothing, String))
                                item.S(name) = propValue
                            End If
                        Next
                    End If
                    result.A.Add(item)
                ElseIf child.A = EM.C(78342) Then
                    key = child.U(EM.C(78351), String.Empty)
                    value = child.U(EM.C(78360), String.Empty)
                    If key IsNot Nothing Then
                        result.C(key) = value
                    End If
                End If
            Next
            Return result
        Catch
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The start is set only on the first call, while it is still DateTime.MinValue. The end
    ''' moves to the current UTC time on every call.
    ''' </summary>
    Private Sub UpdateTimes()
        If Me.m_StartTime = DateTime.MinValue Then
            Me.m_StartTime = DateTime.UtcNow
        End If
        Me.m_EndTime = DateTime.UtcNow
    End Sub

    ''' <summary>
    ''' RB records an instant entry, SB opens an entry, and TB closes the latest open entry with
    ''' the same name; all three go through UB.
    ''' </summary>
    Public Function RB(ByVal name As String) As MJ
        Return Me.UB(name, LJ.A)
    End Function

    Public Function SB(ByVal name As String) As MJ
        Return Me.UB(name, LJ.C)
    End Function

    Public Function TB(ByVal name As String) As MJ
        Return Me.UB(name, LJ.D)
    End Function

    ''' <summary>
    ''' Every call refreshes the session times. LJ.A adds an entry whose start and end are both
    ''' now. LJ.C adds an entry ending at Y, meaning still open. Any other kind closes the
    ''' newest open entry named name by setting its end to now and returns it; if none matches,
    ''' the result is Nothing.
    ''' </summary>
    Friend Function UB(ByVal name As String, ByVal kind As LJ) As MJ
        Dim item As MJ = Nothing
        Me.UpdateTimes()
        Dim timeStamp As DateTime = DateTime.UtcNow
        If kind = LJ.A Then
            item = New MJ(name, timeStamp, timeStamp)
            Me.A.Add(item)
        ElseIf kind = LJ.C Then
            item = New MJ(name, timeStamp, Y)
            Me.A.Add(item)
        Else
            ' Walking backwards closes repeated opens of one name in last-opened-first order:
            ' opening "x" twice and closing once closes the second entry.
            For index As Integer = Me.A.Count - 1 To 0 Step -1
                Dim existing As MJ = TryCast(Me.A(index), MJ)
                If existing.D = Y Then
                    If existing.E = name Then
                        existing.D = timeStamp
                        item = existing
                        Exit For
                    End If
                End If
            Next
        End If
        Return item
    End Function

    Public Property VB As AI
        Get
            Return Me.Z
        End Get
        Set(ByVal value As AI)
            ' Setting Z also sets N from Z.GH, and Nothing clears N to empty, so N always
            ' follows the current Z.
            Me.Z = value
            If Me.Z IsNot Nothing Then
                Me.N = Me.Z.GH.ToString()
            Else
                Me.N = String.Empty
            End If
        End Set
    End Property

    Public Function WB(ByVal path As String) As Boolean
        ' The file is closed by Using even when XB or BC throws.
        Using fs As FileStream = File.OpenRead(path)
            Return XB(fs)
        End Using
    End Function

    Public Function XB(ByVal input As Stream) As Boolean
        ' Reads from the current position in a single Read call into a buffer sized to Length.
        ' If that call returns fewer bytes, nothing is sent and the result is False.
        Dim buffer As Byte() = New Byte(CInt(input.Length) - 1) {}
        If input.Read(buffer, 0, buffer.Length) = buffer.Length Then
            Return BC(buffer)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sends every file in folder that matches EM.C(41354) &amp; pattern, deleting each one
    ''' once it is accepted. Both counts start at 0 and stay 0 when the folder is missing. An
    ''' exception from WB or BC ends the loop and propagates, leaving the counts as far as they
    ''' got.
    ''' </summary>
    Public Sub YB(ByVal folder As String, ByVal pattern As String, ByRef sentCount As Integer, ByRef totalCount As Integer)
        sentCount = 0
        totalCount = 0
        If Not Directory.Exists(folder) Then
            Return
        End If
        Dim files As String() = Directory.GetFiles(folder, EM.C(41354) & pattern)
        For Each fileName As String In files
            totalCount = totalCount + 1
            If Me.WB(fileName) Then
                sentCount = sentCount + 1
                File.Delete(fileName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Requires Z to be set and UI.Y(Z.TF) to be False; otherwise it throws
    ''' InvalidOperationException. The session is serialised to memory with OB, and a False from
    ''' OB returns False without sending anything.
    ''' </summary>
    Public Function ZB() As Boolean
        If Me.Z Is Nothing Then
            Throw New InvalidOperationException(EM.C(78399))
        End If
        If UI.Y(Me.Z.TF) Then
            Throw New InvalidOperationException(EM.C(78470))
        End If
        Dim ms As New MemoryStream()
        If OB(ms) Then
            Dim data As Byte() = ms.ToArray()
            Return BC(data)
        End If
        Return False
    End Function

    Public Function AC(ByVal data As Byte()) As Boolean
        Return BC(data)
    End Function

    ''' <summary>
    ''' Passes the Base64 text and Z.ZC to Z.RI as parallel name and value arrays; Z must
    ''' already be set. The reply must be the raw byte count: sending 300 bytes (400 Base64
    ''' characters) succeeds only if the reply parses as 300. A non-numeric reply makes
    ''' Integer.Parse throw, and a different number throws with both counts.
    ''' </summary>
    Friend Function BC(ByVal data As Byte()) As Boolean
        Dim encoded As String = Convert.ToBase64String(data)
        Dim names, values As String()
        Dim response As String
        Dim length As Integer
        names = New String() {EM.C(78569), EM.C(73879)}
        values = New String() {encoded, Me.Z.ZC}
        response = Me.Z.RI(EM.C(78588), names, values)
        length = Integer.Parse(response)
        If length <> data.Length Then
            Throw New Exception(String.Format(EM.C(78619), data.Length, length))
        End If
        Return True
    End Function

End Class
