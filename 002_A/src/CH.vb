Imports System.Xml
Imports System.Security.Cryptography
Imports System.Management

''' <summary>
''' CH extends AI with fields read from the licence record, such as name, module list, contact, date
''' code and feature mask. It adds the licence dialogs, a text summary, feature switching and a
''' machine fingerprint that is appended to the base key bytes.
''' </summary>
<System.CLSCompliant(False)> _
Public Class CH

    Inherits AI

#Region "Members"

    Private ProductKey As String

    Private RequestKey As String

    Private LicenseName As String
    Private ModuleList As String
    Private ContactInfo As String
    Private DateCode As String
    Private FeatureMask As String
    Private DisplayName As String
    ''' <summary>
    ''' Filled from DateCode by UG.UB and UG.VB only when the code has four or eight characters.
    ''' </summary>
    Private DateCodeMajor As Integer
    Private DateCodeMinor As Integer

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Sets default texts, so the getters return something before ReadLicenseFields has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ProductKey = EM.C(56007)
        RequestKey = EM.C(56166 + 3)
        LicenseName = EM.C(56802 + 1)
        ModuleList = EM.C(56837 + 3)
        ContactInfo = ""
        DateCode = ""
        FeatureMask = ""
        DisplayName = EM.C(56877)
        DateCodeMajor = 0
        DateCodeMinor = 0


    End Sub

    Public Enum l
        A = 1
        C = 2
        D = 3
        E = 4
    End Enum

    Private Const ModuleSlots As Integer = 5
    Private Const TimeoutSeconds As Integer = 60
    Private Const CheckInterval As Integer = 5

    ''' <summary>
    ''' Five fixed slots: RE(index) throws for indexes outside 0 to 4, and FillModules never resizes
    ''' the array.
    ''' </summary>
    Private Modules() As String = {"", "", "", "", ""}

    ''' <summary>
    ''' Set only when the dialog closes with result 2, which is DialogResult.Cancel; LE reads it.
    ''' </summary>
    Private Cancelled As Boolean = False
#End Region

#Region "Properties"


    Public Function LE() As Boolean
        LE = Cancelled
    End Function

    Public Function [ME]() As String
        [ME] = ContactInfo
    End Function

    Public Function NE() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' Returns PH only when QH is set, otherwise a default text.
    ''' </summary>
    Public Function OE() As String
        Dim key As String = EM.C(55207 + 1)
        If (QH) Then key = PH
        Return key
    End Function

    Public Function PE() As String
        Return LicenseName
    End Function

    Public Function QE() As String
        Return ModuleList
    End Function

    Public Function RE(ByVal index As Integer) As String
        RE = Modules(index)
    End Function

    ''' <summary>
    ''' Joins all five slots, empty ones included, so the result always contains four separators.
    ''' </summary>
    Public Function RE() As String
        RE = Join(Modules, EM.C(9739 + 1))
    End Function

    Public Function SE() As String
        Return DateCode
    End Function

    Public Function TE() As Integer
        Return DateCodeMajor
    End Function

    Public Function UE() As Integer
        Return DateCodeMinor
    End Function

    ''' <summary>
    ''' MinValue means no end date; HH is returned only when LH is set.
    ''' </summary>
    Public Function VE() As DateTime
        VE = DateTime.MinValue
        If LH Then VE = HH
    End Function

#End Region

#Region "Support functions"

    ''' <summary>
    ''' Result: the numeric TD value, then an extra text when AF finds the licence not valid, then a
    ''' separator and the suffix when one is given.
    ''' </summary>
    Public Function WE(ByVal suffix As String) As String
        Dim text As String = EM.C(55218 + 1)
        text = EM.C(55225 + 1) & CType(TD, Integer)
        If AF(Me) = False Then text += EM.C(55238 + 1)
        If suffix.Length > 0 Then text = text + EM.C(43828 + 1) & suffix
        Return text
    End Function

    ''' <summary>
    ''' Sets the product key and mode on the base and tries ZD, falling back to AE; the return value
    ''' reports only whether ZD succeeded.
    ''' </summary>
    Private Function CheckStoredLicense() As Boolean
        LJ = ProductKey
        DJ = Global.A.XH.D
        Dim loaded As Boolean = ZD()
        If loaded = False Then
            Dim created As Boolean = AE()
        End If
        Return loaded
    End Function

    ''' <summary>
    ''' Sets the base fields for a request and always returns False.
    ''' </summary>
    Private Function PrepareRequest() As Boolean
        Dim result As Boolean
        LJ = ProductKey
        DJ = Global.A.XH.D
        result = False
        RF = RequestKey

        Return result
    End Function

    ''' <summary>
    ''' Runs the dialog in mode A and copies the record's fields. The module slots are filled only
    ''' when the dialog was accepted and the record is valid.
    ''' </summary>
    Public Function ZE() As Boolean
        PrepareRequest()

        Dim result As Boolean = False
        Dim dialogMode As XE = Global.A.XE.A

        dialogMode = Global.A.XE.A
        result = RunLicenseDialog(dialogMode)
        ' Runs even when the dialog was declined, so the fields can still change from whatever
        ' record the base holds.
        ReadLicenseFields()

        If result And (TD = Global.A.YH.Valid) Then FillModules(QE, Global.A.XG.D)

        Return result
    End Function

    ''' <summary>
    ''' Shared so that it can judge any AI, not only a CH.
    ''' </summary>
    Public Shared Function AF(ByVal license As AI) As Boolean
        AF = (license.TD = Global.A.YH.Valid)
    End Function

    ''' <summary>
    ''' Same flow as ZE, but with dialog mode C, and it shows a message instead of filling the
    ''' modules.
    ''' </summary>
    Public Function BF() As Boolean
        Dim result As Boolean = False
        Dim dialogMode As XE = Global.A.XE.C
        result = RunLicenseDialog(dialogMode)
        ReadLicenseFields()
        If result And (TD = Global.A.YH.Valid) Then
            Dim caption As String = EM.C(55257 + 1)
            Dim message As String
            message = EM.C(55300 + 1)

            MessageBox.Show(message, caption)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Opens WE on this object in the given mode. Cancelled is cleared before each run, and the
    ''' return value is whatever WE's XD reports.
    ''' </summary>
    Private Function RunLicenseDialog(ByVal dialogMode As XE) As Boolean
        Dim dialog As WE = New WE(Me)
        dialog.stateToUse = dialogMode
        dialog.openingFromSettings = True

        Cancelled = False
        Dim accepted As Boolean = dialog.ShowDialogEx

        If accepted Then

            If NJ Then
            End If
        Else

            If CType(dialog.DialogResult, Integer) = 2 Then Cancelled = True

            If TD <> Global.A.YH.Valid Then
                If TD <> Global.A.YH.SignatureInvalid Then
                End If
            End If
        End If

        Return accepted

    End Function

    ''' <summary>
    ''' Reads the record through the hashtable FK returns; an empty table leaves every field
    ''' unchanged.
    ''' </summary>
    Private Sub ReadLicenseFields()
        Dim values As Hashtable = FK(EM.C(55476 + 1))
        If values.Count = 0 Then Exit Sub

        Dim nameValue As String = CType(values.Item(EM.C(55479 + 1)), String)
        Dim codeValue As String = CType(values.Item(EM.C(55484 + 1)), String)
        Dim moduleValue As String = CType(values.Item(EM.C(55493 + 1)), String)
        Dim featureValue As String = CType(values.Item(EM.C(55502 + 1)), String)
        Dim contactValue As String = CType(values.Item(EM.C(55511 + 1)), String)

        ' Converted through XG.M before storing, so ZE later splits the converted form on XG.D.
        moduleValue = Global.A.XG.M(moduleValue)
        LicenseName = nameValue
        ModuleList = moduleValue
        ContactInfo = contactValue
        FeatureMask = featureValue
        DateCode = codeValue

        ' Four- and eight-character codes go through the same calls; any other length keeps the
        ' previous major and minor values.
        If DateCode.Length = 4 Then
            DateCodeMajor = Global.A.UG.UB(DateCode)
            DateCodeMinor = Global.A.UG.VB(DateCode)
        ElseIf DateCode.Length = 8 Then
            DateCodeMajor = Global.A.UG.UB(DateCode)
            DateCodeMinor = Global.A.UG.VB(DateCode)
        End If

        ' Feature text, a separator and VG.V of the contact; when TG is set, SG plus one and QG
        ' are appended, so SG 2 and QG 5 add 3 and 5.
        DisplayName = featureValue
        DisplayName = DisplayName + EM.C(43831 + 1) & Global.A.VG.V(contactValue)
        If TG Then DisplayName = DisplayName & EM.C(55520 + 1) & (SG + 1).ToString & EM.C(55525 + 1) & QG.ToString

    End Sub


    ''' <summary>
    ''' Math.Min caps the last index at 4: two parts fill slots 0 and 1 and leave the rest as they
    ''' were, while seven parts drop the last two.
    ''' </summary>
    Private Sub FillModules(ByVal text As String, ByVal separator As String)
        Dim parts() As String = Split(text, separator)

        Dim lastIndex As Integer = Math.Min(5 - 1, parts.Length - 1)
        Dim index As Integer
        For index = 0 To lastIndex
            Modules(index) = parts(index)
        Next
    End Sub

    ''' <summary>
    ''' Builds a date from the major and minor parts of the date code through UG.HB.
    ''' </summary>
    Public Function FF() As DateTime
        Dim major As Integer = CType(TE, Integer)
        Dim minor As Integer = CType(UE, Integer)
        FF = Global.A.UG.HB(major, minor)
    End Function

#End Region

#Region "Portfolio"

    ''' <summary>
    ''' Builds a summary of lines: the licence name, each non-empty module slot with a prefix, a
    ''' blank line, then one line for each limit that is set. The final Trim removes trailing
    ''' newlines.
    ''' </summary>
    Public Function GF() As String
        Dim text As String = ""

        Dim line As String = PE()
        text = text & line.Trim & Environment.NewLine

        Dim index As Integer
        Dim lastIndex As Integer = 4

        For index = 0 To lastIndex
            line = RE(index)
            If line.Trim.Length > 0 Then text = text & EM.C(12982) & line.Trim & Environment.NewLine
        Next
        text = text & Environment.NewLine

        Dim keyFlag As Boolean = QH
        Dim expiryFlag As Boolean = LH
        Dim runFlag As Boolean = PG
        Dim dayFlag As Boolean = LG
        ' HasLimit is true when any of LH, PG or LG is set; RemainingDays then gives the smallest
        ' remaining amount among them.
        If HasLimit() Then

            Dim daysLeft As Integer = RemainingDays()
            text = text & EM.C(55531) & daysLeft.ToString & Environment.NewLine

        End If
        If JH Then text = text & EM.C(55564) & IH.ToString & Environment.NewLine


        If HG Then text = text & EM.C(55611) & GG.ToString & Environment.NewLine

        If FG Then
            text = text & EM.C(55646) & EG.ToString & EM.C(25461 + 1) & CG.ToString & Environment.NewLine
        End If

        ' SG is shown plus one, so SG 0 prints 1.
        If TG Then
            Dim copies As Integer = SG
            copies = copies + 1
            text = text & EM.C(55706 + 1) & copies.ToString & Environment.NewLine
        End If

        If ZF Then text = text & EM.C(55751 + 1) & YF.ToString & Environment.NewLine

        If BG Then text = text & EM.C(55782 + 1) & AG.ToString & Environment.NewLine

        If XF Then text = text & EM.C(55809 + 1) & WF.ToString & Environment.NewLine

        text = text.Trim
        GF = text

    End Function

    Private Function HasLimit() As Boolean
        Dim result As Boolean = LH Or PG Or LG
        Return result
    End Function

    ''' <summary>
    ''' Starts at Integer.MaxValue and keeps the minimum of the days to HH rounded by CInt, OG plus
    ''' one and KG plus one. Example: HH 10.4 days away and OG 3 gives min(10, 4) = 4.
    ''' </summary>
    Private Function RemainingDays() As Integer
        Dim days As Integer = Integer.MaxValue
        If LH Then days = Math.Min(CInt(HH.Subtract(Now).TotalDays), days)
        If PG Then days = Math.Min(OG + 1, days)
        If LG Then days = Math.Min(KG + 1, days)
        Return days
    End Function

    ''' <summary>
    ''' JF and KF give the same answer: whether TF holds non-blank text.
    ''' </summary>
    Public Function JF() As Boolean
        JF = TF.Trim.Length > 0
        Return JF
    End Function

    Public Function KF() As Boolean
        KF = TF.Trim.Length > 0
        Return KF
    End Function

    ''' <summary>
    ''' A four-character mask is parsed as hexadecimal and passed to UG.M, so "00FF" becomes 255;
    ''' any other length switches off five features through UG.J. A non-hex mask makes Integer.Parse
    ''' throw.
    ''' </summary>
    Public Sub LF()
        If FeatureMask.Trim.Length = 4 Then
            Dim mask As Integer = Integer.Parse(FeatureMask, System.Globalization.NumberStyles.HexNumber)
            Global.A.UG.M(mask)
        Else
            Global.A.UG.J(Global.A.UG.RG.AB, False)
            Global.A.UG.J(Global.A.UG.RG.Z, False)
            Global.A.UG.J(Global.A.UG.RG.N, False)
            Global.A.UG.J(Global.A.UG.RG.M, False)
            Global.A.UG.J(Global.A.UG.RG.J, False)
        End If
    End Sub

    ''' <summary>
    ''' The full check runs only on every fifth call. The Static counter is kept per instance, and
    ''' the four calls in between return True at once.
    ''' </summary>
    Public Function MF() As Boolean

        Dim result As Boolean = False
        Static callCount As Integer = 0

        callCount = callCount + 1

        If callCount = 5 Then
            callCount = 0
            Dim currentTime As DateTime = DateTime.Now
            Dim elapsed As TimeSpan = currentTime.Subtract(Global.A.YG.BB())

            ' The Hours part of the time since YG.BB must be below 12. SF then runs, and MJ
            ' follows only when TD is valid; otherwise the result is False.
            result = (elapsed.Hours < 12)
            If result Then
                SF()
                Select Case TD
                    Case Global.A.YH.Valid
                        MJ()
                    Case Else
                        result = False
                End Select
            End If
        Else
            result = True
        End If

        Return result

    End Function
#End Region

#Region "Xml handling"

    ''' <summary>
    ''' Appends a WMI property value and then a registry value, each as UTF-8, to the base key
    ''' bytes. If either read throws, that part is left out and the rest is still combined.
    ''' </summary>
    Public Overrides Function LD() As Byte()
        Dim baseBytes As Byte() = MyBase.LD()

        Dim machineBytes As Byte()
        machineBytes = Nothing
        Try
            machineBytes = ReadMachineBytes()
        Catch ex As Exception
        End Try

        Dim registryBytes As Byte()
        registryBytes = Nothing
        Try
            registryBytes = ReadRegistryBytes()
        Catch ex As Exception
        End Try

        Dim combined As Byte() = AppendBytes(baseBytes, machineBytes)
        Dim result As Byte() = AppendBytes(combined, registryBytes)

        Return result

    End Function

    ''' <summary>
    ''' When one array is Nothing or empty, the other array itself is returned, not a copy. Example:
    ''' arrays of 3 and 4 bytes give 7 bytes, with the second array starting at index 3.
    ''' </summary>
    Private Shared Function AppendBytes(ByVal first As Byte(), ByVal second As Byte()) As Byte()

        If first Is Nothing Then Return second
        If first.Length = 0 Then Return second
        If second Is Nothing Then Return first
        If second.Length = 0 Then Return first

        Dim firstLength As Integer
        firstLength = first.Length
        Dim secondLength As Integer
        secondLength = second.Length
        Dim combined(firstLength + secondLength - 1) As Byte

        first.CopyTo(combined, 0)
        second.CopyTo(combined, first.Length)

        Return combined

    End Function

    ''' <summary>
    ''' Returns the bytes of the first instance whose property has text, or Nothing when none has. A
    ''' property whose Value is Nothing makes ToString throw, and LD catches that.
    ''' </summary>
    Private Shared Function ReadMachineBytes() As Byte()
        Dim wmiClass As New ManagementClass(EM.C(55844 + 1))
        Dim instance As ManagementObject

        Dim instances As ManagementObjectCollection = wmiClass.GetInstances()

        For Each instance In instances


            Dim value As String = instance.Properties(EM.C(55875 + 1)).Value.ToString()

            If (Not value Is Nothing) And value.Length > 0 Then
                Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(value)
                Return bytes
            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Opens the key under HKEY_LOCAL_MACHINE read-only. A missing key leaves key as Nothing, so
    ''' GetValue throws, and LD catches that.
    ''' </summary>
    Private Shared Function ReadRegistryBytes() As Byte()
        Dim keyPath As String = EM.C(55898 + 1)
        Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(keyPath, False)
        Dim value As Object = key.GetValue(EM.C(55987 + 1), Nothing)

        If Not (value Is Nothing) Then
            Dim text As String = value.ToString()
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
            Return bytes
        End If

        Return Nothing

    End Function

#End Region

End Class
