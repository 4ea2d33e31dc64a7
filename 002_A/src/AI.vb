Imports System.IO
Imports System.Xml
Imports System.Globalization
Imports System.ComponentModel

''' <summary>
''' Licence record and its check. RF holds the key text: a signed record in Base64 (or
''' hexadecimal for 64-bit keys). TD works it out on demand: the text must decode, its signature
''' must verify with the product's public key LJ through WI.C (which hands the payload to TI), and
''' the payload's rules must hold: the machine fingerprint (SH, from LD), the start and end dates,
''' the clock, and the day and use counters of the usage record QI (stored through IE/JE).
''' Settings (the key, an installation id) are stored through RI (GE/HE). PI is its
''' LicenseProvider, so a key saved in a licensed assembly's resources is found as well.
''' </summary>
<System.CLSCompliant(False)> _
Public Class AI

#Region "Configuration"

    Private m_productKey As String = String.Empty
    Private m_binding As Global.A.XH = Global.A.XH.A
    Private m_serverUrl As String = String.Empty
    Private m_storeName As String
    Private m_storeFolder As String = String.Empty
    Private m_bindToMachine As Boolean = True
    Private m_programVersion As Integer
    Private m_clockCheck As Boolean = True
    Private m_key As String = String.Empty

#End Region

#Region "Record"

    Private m_id As String = String.Empty
    Private m_machine As String = String.Empty
    Private m_start As DateTime = DateTime.MinValue
    Private m_end As DateTime = DateTime.MinValue
    Private m_hasEnd As Boolean
    Private m_days As Integer
    Private m_hasDays As Boolean
    Private m_dayUses As Integer
    Private m_hasDayUses As Boolean
    Private m_uses As Integer
    Private m_hasUses As Boolean
    Private m_version As Integer
    Private m_hasVersion As Boolean
    Private m_users As Integer
    Private m_hasUsers As Boolean
    Private m_copy As Integer
    Private m_copies As Integer
    Private m_hasCopies As Boolean
    Private m_sessions As Integer
    Private m_hasSessions As Boolean
    Private m_workstations As Integer
    Private m_hasWorkstations As Boolean
    Private m_modules As Integer
    Private m_hasModules As Boolean
    Private m_sections As New Hashtable()
    Private m_raw As Byte()

    Private m_state As Global.A.YH = Global.A.YH.NotLicensed
    Private m_dirty As Boolean = True
    Private m_checked As DateTime = DateTime.MinValue
    Private m_lastError As Exception
    Private m_memory As New Hashtable()

    ''' <summary>
    ''' Stored settings (the key under "key", the installation id under "install").
    ''' </summary>
    Friend Settings As Global.A.RI
    ''' <summary>
    ''' Usage record: first and last use, days used, uses.
    ''' </summary>
    Friend Usage As Global.A.QI

#End Region

    Public Sub New()
        MyBase.New()
        m_storeName = Me.GetType().Name
        Try
            Dim entry As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
            If entry IsNot Nothing Then m_programVersion = entry.GetName().Version.Major
        Catch
        End Try
        Try
            m_serverUrl = System.Configuration.ConfigurationManager.AppSettings("LicenceServer")
        Catch
        End Try
        If m_serverUrl Is Nothing Then m_serverUrl = String.Empty
        Settings = New Global.A.RI(Me)
        Usage = New Global.A.QI(Me)
        Global.A.PI.E(Me.GetType(), Me)
    End Sub

#Region "Configuration members"

    ''' <summary>
    ''' Product public key (Base64 of the key block WI.C checks signatures with).
    ''' </summary>
    Public Property LJ() As String
        Get
            Return m_productKey
        End Get
        Set(ByVal value As String)
            m_productKey = If(value, String.Empty)
            m_dirty = True
        End Set
    End Property

    ''' <summary>
    ''' What the licence is bound to; picks the fingerprint parts and the settings folder.
    ''' </summary>
    Public Property DJ() As Global.A.XH
        Get
            Return m_binding
        End Get
        Set(ByVal value As Global.A.XH)
            m_binding = value
            m_dirty = True
        End Set
    End Property

    ''' <summary>
    ''' Address of the licence and usage-report server (setting LicenceServer); RI posts to it.
    ''' </summary>
    Public Property TF() As String
        Get
            Return m_serverUrl
        End Get
        Set(ByVal value As String)
            m_serverUrl = If(value, String.Empty)
        End Set
    End Property

    ''' <summary>
    ''' File name stem of the stored settings and usage record.
    ''' </summary>
    Public Property AJ() As String
        Get
            Return m_storeName
        End Get
        Set(ByVal value As String)
            m_storeName = value
        End Set
    End Property

    ''' <summary>
    ''' Folder of the stored settings and usage record; empty picks one from DJ.
    ''' </summary>
    Public Property KJ() As String
        Get
            Return m_storeFolder
        End Get
        Set(ByVal value As String)
            m_storeFolder = If(value, String.Empty)
        End Set
    End Property

    ''' <summary>
    ''' When True the record must name this machine's fingerprint SH.
    ''' </summary>
    Public Property YK() As Boolean
        Get
            Return m_bindToMachine
        End Get
        Set(ByVal value As Boolean)
            m_bindToMachine = value
            m_dirty = True
        End Set
    End Property

    ''' <summary>
    ''' Major version of the program, compared with the record's version limit by UF.
    ''' </summary>
    Public Property HJ() As Integer
        Get
            Return m_programVersion
        End Get
        Set(ByVal value As Integer)
            m_programVersion = value
        End Set
    End Property

    ''' <summary>
    ''' When True QI treats a clock set back before recorded use as tampering.
    ''' </summary>
    Public Property YG() As Boolean
        Get
            Return m_clockCheck
        End Get
        Set(ByVal value As Boolean)
            m_clockCheck = value
            m_dirty = True
        End Set
    End Property

    ''' <summary>
    ''' The licence key text; setting it makes TD check again.
    ''' </summary>
    Public Property RF() As String
        Get
            Return m_key
        End Get
        Set(ByVal value As String)
            m_key = If(value, String.Empty)
            m_dirty = True
        End Set
    End Property

    ''' <summary>
    ''' The key text as WI.C decodes it.
    ''' </summary>
    Friend ReadOnly Property CB() As String
        Get
            Return m_key.Trim()
        End Get
    End Property

#End Region

#Region "State"

    ''' <summary>
    ''' Validity of the current key, worked out again after any change.
    ''' </summary>
    Public ReadOnly Property TD() As Global.A.YH
        Get
            If m_dirty Then
                m_state = Evaluate()
                m_dirty = False
            End If
            Return m_state
        End Get
    End Property

    ''' <summary>
    ''' Checks the key again.
    ''' </summary>
    Public Sub SF()
        m_dirty = True
        Dim state As Global.A.YH = TD
    End Sub

    ''' <summary>
    ''' The error behind a not-valid state, or Nothing.
    ''' </summary>
    Public Function HI(ByVal state As Global.A.YH) As Exception
        If state = Global.A.YH.Valid Then Return Nothing
        If state = m_state Then Return m_lastError
        Return Nothing
    End Function

    ''' <summary>
    ''' True while the licence manager has something to show: the key isn't valid, or the record
    ''' has day or use limits.
    ''' </summary>
    Public Function NJ() As Boolean
        Return TD <> Global.A.YH.Valid OrElse LG OrElse PG OrElse TG
    End Function

    ''' <summary>
    ''' True when a day or use counter of the record has run out.
    ''' </summary>
    Public Function OJ() As Boolean
        If m_dirty Then Dim state As Global.A.YH = TD
        Return (LG AndAlso KG < 0) OrElse (PG AndAlso OG < 0) OrElse (TG AndAlso SG < 0)
    End Function

    ''' <summary>
    ''' True when the record allows an older major version than this program's.
    ''' </summary>
    Public Function UF() As Boolean
        Return JH AndAlso HJ > IH
    End Function

    ''' <summary>
    ''' Counts one use in the usage record, which the counters and TD then reflect.
    ''' </summary>
    Public Sub MJ()
        Usage.HB()
        m_dirty = True
    End Sub

    ''' <summary>
    ''' Writes the stored settings out; called when a licence object is let go.
    ''' </summary>
    Public Sub MD()
        Try
            Settings.S()
        Catch
        End Try
    End Sub

    Private Function Evaluate() As Global.A.YH
        m_lastError = Nothing
        ClearRecord()
        m_checked = DateTime.Now
        Dim text As String = CB
        If text.Length = 0 Then Return Global.A.YH.NotLicensed
        If DecodeRecord(text) Is Nothing Then Return Global.A.YH.Invalid

        Dim key() As Byte
        Try
            key = Convert.FromBase64String(LJ)
        Catch ex As FormatException
            key = New Byte() {}
        End Try
        Try
            ' WI.C throws when the signature doesn't verify; when it does, it hands the payload to TI.
            If Not Global.A.WI.C(Me, key) Then Return Global.A.YH.SignatureInvalid
        Catch ex As XmlException
            m_lastError = ex
            ClearRecord()
            Return Global.A.YH.Invalid
        Catch ex As FormatException
            m_lastError = ex
            ClearRecord()
            Return Global.A.YH.Invalid
        Catch ex As Exception
            m_lastError = ex
            ClearRecord()
            Return Global.A.YH.SignatureInvalid
        End Try
        Return CheckRules()
    End Function

    ''' <summary>
    ''' The rules a verified record must meet, in order: machine, start date, end date, clock,
    ''' counters.
    ''' </summary>
    Friend Function CheckRules() As Global.A.YH
        If YK AndAlso Not SameId(m_machine, SH()) Then Return Global.A.YH.MachineMismatch
        Dim now As DateTime = DateTime.Now
        If now < m_start Then Return Global.A.YH.NotYetValid
        If m_hasEnd AndAlso now > m_end Then Return Global.A.YH.Expired
        If Usage.IB Then Return Global.A.YH.ClockChanged
        If (LG AndAlso KG < 0) OrElse (PG AndAlso OG < 0) OrElse (TG AndAlso SG < 0) Then Return Global.A.YH.UsageExceeded
        Return Global.A.YH.Valid
    End Function

    Private Shared Function SameId(ByVal first As String, ByVal second As String) As Boolean
        Dim a As String = HexOnly(first)
        Return a.Length > 0 AndAlso String.Equals(a, HexOnly(second), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function HexOnly(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In If(text, String.Empty)
            If Uri.IsHexDigit(c) Then sb.Append(c)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The record bytes of a key text in Base64 or hexadecimal, or Nothing when it is neither.
    ''' </summary>
    Private Shared Function DecodeRecord(ByVal text As String) As Byte()
        Try
            Return Convert.FromBase64String(text)
        Catch ex As FormatException
        End Try
        Try
            Return Global.A.UI.IB(text)
        Catch ex As FormatException
        End Try
        Return Nothing
    End Function

#End Region

#Region "Key"

    ''' <summary>
    ''' Sets a new key. A: it is the key already set; C: rejected (it doesn't decode or doesn't
    ''' verify), the previous key stays; D: taken (name, when given, is stored with it).
    ''' </summary>
    Friend Function QI(ByVal key As String, ByVal name As String) As Global.A.ZH
        If key Is Nothing Then key = String.Empty
        If key = RF Then Return Global.A.ZH.A
        Dim previous As String = RF
        RF = key
        Dim state As Global.A.YH = TD
        If state = Global.A.YH.NotLicensed OrElse state = Global.A.YH.Invalid OrElse state = Global.A.YH.SignatureInvalid Then
            RF = previous
            Return Global.A.ZH.C
        End If
        If Not Global.A.UI.Y(name) Then Settings.C("name") = name
        Return Global.A.ZH.D
    End Function

    ''' <summary>
    ''' Takes the key of another licence object.
    ''' </summary>
    Friend Sub YD(ByVal other As AI)
        RF = other.RF
    End Sub

    ''' <summary>
    ''' Loads the stored key: from the settings, else from a licensed assembly through PI. True
    ''' when a key was found.
    ''' </summary>
    Public Function ZD() As Boolean
        Settings.O()
        Dim key As String = TryCast(Settings.C("key"), String)
        If Not Global.A.UI.Y(key) Then
            RF = key
            Return True
        End If
        ' The provider sets RF when a licensed assembly holds a key for this type.
        Dim provider As New Global.A.PI()
        provider.GetLicense(LicenseManager.CurrentContext, Me.GetType(), Me, False)
        Return Not Global.A.UI.Y(RF)
    End Function

    ''' <summary>
    ''' Stores the current key in the settings. False when they can't be written.
    ''' </summary>
    Public Function AE() As Boolean
        Try
            Settings.O()
            Settings.C("key") = RF
            Settings.M()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the current key verified.
    ''' </summary>
    Friend ReadOnly Property SI() As Boolean
        Get
            Return TD = Global.A.YH.Valid
        End Get
    End Property

    ''' <summary>
    ''' The verified record in Base64, the form a saved key takes.
    ''' </summary>
    Friend Function VI() As String
        If m_raw Is Nothing Then Return RF
        Return Convert.ToBase64String(m_raw)
    End Function

#End Region

#Region "Payload"

    Private Sub ClearRecord()
        m_id = String.Empty
        m_machine = String.Empty
        m_start = DateTime.MinValue
        m_end = DateTime.MinValue
        m_hasEnd = False
        m_hasDays = False : m_days = 0
        m_hasDayUses = False : m_dayUses = 0
        m_hasUses = False : m_uses = 0
        m_hasVersion = False : m_version = 0
        m_hasUsers = False : m_users = 0
        m_hasCopies = False : m_copy = 0 : m_copies = 0
        m_hasSessions = False : m_sessions = 0
        m_hasWorkstations = False : m_workstations = 0
        m_hasModules = False : m_modules = 0
        m_sections = New Hashtable()
        m_raw = Nothing
    End Sub

    ''' <summary>
    ''' Reads a verified payload: UTF-8 XML whose root carries the record's attributes (id,
    ''' machine, start, end as yyyy-MM-dd, the limits days, daysused, uses, version and the
    ''' figures users, copy, copies, sessions, workstations, modules) and whose child elements are
    ''' the sections FK returns. Throws XmlException or FormatException when it doesn't parse.
    ''' </summary>
    Friend Sub TI(ByVal payload As Byte())
        ClearRecord()
        Dim settings As New XmlReaderSettings()
        settings.DtdProcessing = DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Dim document As New XmlDocument()
        document.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(New StringReader(System.Text.Encoding.UTF8.GetString(payload)), settings)
            document.Load(reader)
        End Using
        Dim root As XmlElement = document.DocumentElement
        m_id = root.GetAttribute("id")
        m_machine = root.GetAttribute("machine")
        If root.HasAttribute("start") Then m_start = ReadDate(root.GetAttribute("start"))
        If root.HasAttribute("end") Then
            m_end = ReadDate(root.GetAttribute("end"))
            m_hasEnd = True
        End If
        m_hasDays = ReadNumber(root, "days", m_days)
        m_hasDayUses = ReadNumber(root, "daysused", m_dayUses)
        m_hasUses = ReadNumber(root, "uses", m_uses)
        m_hasVersion = ReadNumber(root, "version", m_version)
        m_hasUsers = ReadNumber(root, "users", m_users)
        m_hasCopies = ReadNumber(root, "copies", m_copies)
        ReadNumber(root, "copy", m_copy)
        m_hasSessions = ReadNumber(root, "sessions", m_sessions)
        m_hasWorkstations = ReadNumber(root, "workstations", m_workstations)
        m_hasModules = ReadNumber(root, "modules", m_modules)
        For Each node As XmlNode In root.ChildNodes
            Dim element As XmlElement = TryCast(node, XmlElement)
            If element Is Nothing Then Continue For
            Dim values As New Hashtable()
            For Each attribute As XmlAttribute In element.Attributes
                values(attribute.Name) = attribute.Value
            Next
            m_sections(element.Name) = values
        Next
        m_raw = payload
    End Sub

    Private Shared Function ReadDate(ByVal text As String) As DateTime
        Return DateTime.ParseExact(text, "yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ReadNumber(ByVal element As XmlElement, ByVal name As String, ByRef value As Integer) As Boolean
        If Not element.HasAttribute(name) Then Return False
        value = Integer.Parse(element.GetAttribute(name), NumberStyles.Integer, CultureInfo.InvariantCulture)
        Return True
    End Function

    ''' <summary>
    ''' The attributes of the record's section name, or an empty table.
    ''' </summary>
    Public Function FK(ByVal name As String) As Hashtable
        If m_dirty Then Dim state As Global.A.YH = TD
        Dim values As Hashtable = TryCast(m_sections(If(name, String.Empty)), Hashtable)
        If values Is Nothing Then Return New Hashtable()
        Return CType(values.Clone(), Hashtable)
    End Function

#End Region

#Region "Record values"

    ''' <summary>Licence id (serial) of the record; QH tells whether it has one.</summary>
    Public ReadOnly Property PH() As String
        Get
            Return m_id
        End Get
    End Property

    Public ReadOnly Property QH() As Boolean
        Get
            Return m_id.Length > 0
        End Get
    End Property

    ''' <summary>Start date of the record.</summary>
    Public ReadOnly Property FH() As DateTime
        Get
            Return m_start
        End Get
    End Property

    ''' <summary>End date of the record; LH tells whether it has one.</summary>
    Public ReadOnly Property HH() As DateTime
        Get
            Return m_end
        End Get
    End Property

    Public ReadOnly Property LH() As Boolean
        Get
            Return m_hasEnd
        End Get
    End Property

    ''' <summary>When the key was last checked.</summary>
    Public ReadOnly Property KH() As DateTime
        Get
            Return m_checked
        End Get
    End Property

    ''' <summary>Days allowed from the first use (IG), days so far (JG), left (KG); LG: limited.</summary>
    Public ReadOnly Property IG() As Integer
        Get
            Return m_days
        End Get
    End Property

    Public ReadOnly Property JG() As Integer
        Get
            Return Usage.DB
        End Get
    End Property

    Public ReadOnly Property KG() As Integer
        Get
            Return IG - JG
        End Get
    End Property

    Public ReadOnly Property LG() As Boolean
        Get
            Return m_hasDays
        End Get
    End Property

    ''' <summary>Days of use allowed (MG), used (NG), left (OG); PG: limited.</summary>
    Public ReadOnly Property MG() As Integer
        Get
            Return m_dayUses
        End Get
    End Property

    Public ReadOnly Property NG() As Integer
        Get
            Return Usage.BB
        End Get
    End Property

    Public ReadOnly Property OG() As Integer
        Get
            Return MG - NG
        End Get
    End Property

    Public ReadOnly Property PG() As Boolean
        Get
            Return m_hasDayUses
        End Get
    End Property

    ''' <summary>Uses allowed (QG), made (RG), left (SG); TG: limited.</summary>
    Public ReadOnly Property QG() As Integer
        Get
            Return m_uses
        End Get
    End Property

    Public ReadOnly Property RG() As Integer
        Get
            Return Usage.CB
        End Get
    End Property

    Public ReadOnly Property SG() As Integer
        Get
            Return QG - RG
        End Get
    End Property

    Public ReadOnly Property TG() As Boolean
        Get
            Return m_hasUses
        End Get
    End Property

    ''' <summary>Highest major version the record allows (IH); JH: limited.</summary>
    Public ReadOnly Property IH() As Integer
        Get
            Return m_version
        End Get
    End Property

    Public ReadOnly Property JH() As Boolean
        Get
            Return m_hasVersion
        End Get
    End Property

    ''' <summary>Users (GG; HG: given).</summary>
    Public ReadOnly Property GG() As Integer
        Get
            Return m_users
        End Get
    End Property

    Public ReadOnly Property HG() As Boolean
        Get
            Return m_hasUsers
        End Get
    End Property

    ''' <summary>Copy EG of CG copies (FG: given).</summary>
    Public ReadOnly Property CG() As Integer
        Get
            Return m_copies
        End Get
    End Property

    Public ReadOnly Property EG() As Integer
        Get
            Return m_copy
        End Get
    End Property

    Public ReadOnly Property FG() As Boolean
        Get
            Return m_hasCopies
        End Get
    End Property

    ''' <summary>Sessions (YF; ZF: given).</summary>
    Public ReadOnly Property YF() As Integer
        Get
            Return m_sessions
        End Get
    End Property

    Public ReadOnly Property ZF() As Boolean
        Get
            Return m_hasSessions
        End Get
    End Property

    ''' <summary>Workstations (AG; BG: given).</summary>
    Public ReadOnly Property AG() As Integer
        Get
            Return m_workstations
        End Get
    End Property

    Public ReadOnly Property BG() As Boolean
        Get
            Return m_hasWorkstations
        End Get
    End Property

    ''' <summary>Modules (WF; XF: given).</summary>
    Public ReadOnly Property WF() As Integer
        Get
            Return m_modules
        End Get
    End Property

    Public ReadOnly Property XF() As Boolean
        Get
            Return m_hasModules
        End Get
    End Property

#End Region

#Region "Machine"

    ''' <summary>
    ''' Base bytes of the machine fingerprint: the machine name when bound to the machine, the
    ''' user name when bound to the user, nothing otherwise. CH adds more.
    ''' </summary>
    Public Overridable Function LD() As Byte()
        Dim text As String = String.Empty
        Select Case DJ
            Case Global.A.XH.C
                text = Environment.UserName
            Case Global.A.XH.D
                text = Environment.MachineName
        End Select
        Return System.Text.Encoding.UTF8.GetBytes(text)
    End Function

    ''' <summary>
    ''' This machine's id as shown for activation: the MD5 of the fingerprint LD and of the
    ''' product key, in hexadecimal groups.
    ''' </summary>
    Public Function SH() As String
        Dim fingerprint() As Byte = LD()
        If fingerprint Is Nothing Then fingerprint = New Byte() {}
        Dim machine() As Byte = Global.A.WI.A(fingerprint, 32771UI)
        Dim product() As Byte = Global.A.WI.A(System.Text.Encoding.UTF8.GetBytes(LJ), 32771UI)
        Return Global.A.WI.J(machine, product)
    End Function

    ''' <summary>
    ''' The id the report server knows this installation by (the machine id).
    ''' </summary>
    Friend ReadOnly Property ZC() As String
        Get
            Return SH()
        End Get
    End Property

    ''' <summary>
    ''' Installation id, made once and kept in the settings.
    ''' </summary>
    Friend ReadOnly Property GH() As Guid
        Get
            Settings.O()
            Dim text As String = TryCast(Settings.C("install"), String)
            Dim id As Guid
            If Global.A.UI.Y(text) OrElse Not Guid.TryParse(text, id) Then
                id = Guid.NewGuid()
                Settings.C("install") = id.ToString()
                Settings.S()
            End If
            Return id
        End Get
    End Property

    ''' <summary>
    ''' Posts the named values to the server at TF plus action and returns its answer as text.
    ''' Throws when no server is set or the server refuses.
    ''' </summary>
    Friend Function RI(ByVal action As String, ByVal names() As String, ByVal values() As String) As String
        If Global.A.UI.Y(TF) Then Throw New InvalidOperationException("no licence server set")
        Dim form As New System.Collections.Specialized.NameValueCollection()
        For index As Integer = 0 To names.Length - 1
            form.Add(names(index), values(index))
        Next
        Using client As New System.Net.WebClient()
            Dim address As New Uri(New Uri(TF), If(action, String.Empty))
            Dim reply() As Byte = client.UploadValues(address, "POST", form)
            Return System.Text.Encoding.UTF8.GetString(reply)
        End Using
    End Function

#End Region

#Region "Storage"

    Private Function StorePath(ByVal extension As String) As String
        If DJ = Global.A.XH.A Then Return Nothing
        Dim folder As String = KJ
        If folder.Length = 0 Then
            Dim root As Environment.SpecialFolder = If(DJ = Global.A.XH.C, Environment.SpecialFolder.ApplicationData, Environment.SpecialFolder.LocalApplicationData)
            folder = Path.Combine(Environment.GetFolderPath(root), Path.GetFileNameWithoutExtension(AppDomain.CurrentDomain.FriendlyName))
        End If
        Return Path.Combine(folder, AJ & extension)
    End Function

    Private Function ReadStore(ByVal extension As String) As Byte()
        Dim file As String = StorePath(extension)
        If file Is Nothing Then Return TryCast(m_memory(extension), Byte())
        Try
            If Not System.IO.File.Exists(file) Then Return Nothing
            Return System.IO.File.ReadAllBytes(file)
        Catch ex As IOException
            Return TryCast(m_memory(extension), Byte())
        Catch ex As UnauthorizedAccessException
            Return TryCast(m_memory(extension), Byte())
        End Try
    End Function

    ''' <summary>
    ''' Writes to the file; when the folder can't be written the data is kept in memory.
    ''' </summary>
    Private Sub WriteStore(ByVal extension As String, ByVal data As Byte())
        m_memory(extension) = data
        Dim file As String = StorePath(extension)
        If file Is Nothing Then Return
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            System.IO.File.WriteAllBytes(file, data)
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    ''' <summary>Stored settings, read and written by RI.</summary>
    Friend Function GE() As Byte()
        Return ReadStore(".settings")
    End Function

    Friend Sub HE(ByVal data As Byte())
        WriteStore(".settings", data)
    End Sub

    ''' <summary>Usage record, read and written by QI.</summary>
    Friend Function IE() As Byte()
        Return ReadStore(".usage")
    End Function

    Friend Sub JE(ByVal data As Byte())
        WriteStore(".usage", data)
    End Sub

#End Region

End Class
