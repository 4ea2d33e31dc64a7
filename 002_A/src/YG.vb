Imports System.Windows.Forms
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.win32
Imports System.Net
Imports System.Web

''' <summary>
''' YG keeps process-wide usage state in shared fields: a start time, an event counter and a
''' list of distinct items. It turns them into start and end reports that are sent over HTTP. JB
''' must run before KB, because KB reuses the product, user, host, start-time, version and
''' detail fields that JB fills.
''' </summary>
Public Class YG

    Private Shared ReportFormat As String = EM.C(54762)
    Private Shared StartStatus As String = EM.C(55100)
    Private Shared EndStatus As String = EM.C(55111)
    ''' <summary>
    ''' StartReport and EndReport hold the whole formatted report text. JB and KB build them, FB
    ''' and GB read them, and LB and MB later split them into an upload address and form values.
    ''' </summary>
    Private Shared StartReport As String

    Private Shared EndReport As String
    Private Shared ProductName As String
    Private Shared UserKey As String
    Private Shared HostName As String
    Private Shared HostAddress As String
    Private Shared Status As String
    Private Shared StartTime As String
    Private Shared VersionInfo As String
    Private Shared Details As String

    ''' <summary>
    ''' DB passes EventCount and EB passes the number of Items to the report builders as format
    ''' arguments seven and eight.
    ''' </summary>
    Private Shared EventCount As Integer = 0
    Private Shared Items As New ArrayList
    ''' <summary>
    ''' Set once when the type initializes and never reassigned here, so BB always returns the
    ''' same moment; AH.N and CH.MF measure elapsed time from it.
    ''' </summary>
    Private Shared StartedAt As DateTime = DateTime.Now

    Public Shared Function BB() As DateTime
        BB = StartedAt
    End Function

    Public Shared Function CB() As String
        CB = UserKey
    End Function

    Private Shared Function DB() As Integer
        DB = EventCount
    End Function

    Private Shared Function EB() As Integer
        EB = Items.Count
    End Function
    Private Shared Function FB() As String
        FB = StartReport
    End Function

    Private Shared Function GB() As String
        GB = EndReport
    End Function

    ''' <summary>
    ''' Only counts calls; source, code and value are ignored, so each call raises the number at
    ''' format position seven by one.
    ''' </summary>
    Public Shared Sub HB(ByVal source As DC, ByVal code As Integer, ByVal value As Integer)
        EventCount = EventCount + 1
    End Sub


    ''' <summary>
    ''' Keeps Items free of duplicates, so EB counts distinct strings: adding the same text
    ''' twice leaves the count at one.
    ''' </summary>
    Public Shared Sub IB(ByVal item As String)
        If Items.Contains(item) Then
            Exit Sub
        End If
        Items.Add(item)
    End Sub

    Public Shared Sub JB(ByVal productText As String, ByVal userText As String, ByVal detailText As String)

        ProductName = productText
        UserKey = userText

        ' The culture is created with user overrides off, so the date and time text does not
        ' follow the user's regional settings.
        Dim culture As New System.Globalization.CultureInfo(EM.C(23006), False)
        Dim datePart As String = BB().ToString(EM.C(40962), culture)
        Dim timePart As String = BB().ToString(EM.C(54691), culture)
        Dim address As String
        Dim reportTime As String

        ' Fallback texts for host name and address; they stay in place when the DNS lookup
        ' below throws, because both catch blocks swallow the exception.
        HostName = EM.C(54722)
        HostAddress = EM.C(54735)
        Status = YG.StartStatus


        ' The date and time parts are joined with no separator between them.
        StartTime = datePart + timePart
        VersionInfo = MG.CurrentVersion()

        Details = detailText
        Try
            HostName = System.Net.Dns.GetHostName()
            Dim hostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(HostName)

            address = EM.C(54744)
            ' Takes the first IPv4 address in the host entry; if none is IPv4, the fallback
            ' text set before the loop is kept.
            For Each ip As System.Net.IPAddress In hostEntry.AddressList
                If ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                    address = ip.ToString
                    Exit For
                End If
            Next
            HostAddress = address
        Catch ex As System.Net.Sockets.SocketException
        Catch ex As Exception
        End Try

        ' The same current-time text fills both format positions nine and ten.
        reportTime = Now.ToString(EM.C(43030))

        StartReport = String.Format(YG.ReportFormat, ProductName, UserKey, HostName, HostAddress, Status, StartTime, VersionInfo, DB, EB, reportTime, reportTime, Details)

    End Sub


    ''' <summary>
    ''' Only the status and the report time change from JB's values; the counters are read
    ''' again, so events added since the start show in the end report.
    ''' </summary>
    Public Shared Sub KB()
        Status = EndStatus
        Dim reportTime As String
        reportTime = Now.ToString(EM.C(43030))

        EndReport = String.Format(ReportFormat, ProductName, UserKey, HostName, HostAddress, Status, StartTime, VersionInfo, DB, EB, reportTime, reportTime, Details)

    End Sub

    Public Shared Sub LB(ByVal productText As String, ByVal userText As String, ByVal detailText As String)
        Try
            ' The user text is URL-encoded before JB stores it, so UserKey and CB return the
            ' encoded form.
            userText = HttpUtility.UrlEncode(userText)
            JB(productText, userText, detailText)

            Dim report As String = FB()

            Using client As New System.Net.WebClient

                Dim separator As Integer
                ' Everything before the first separator is the upload address, and everything
                ' after it is parsed as a query string. Without a separator, IndexOf gives -1 and
                ' Substring(0, -1) throws, which the catch swallows.
                separator = report.IndexOf(EM.C(10070))

                Dim query As String
                query = report.Substring(separator + 1)

                Dim address As String
                address = report.Substring(0, separator)

                Dim values As System.Collections.Specialized.NameValueCollection
                values = System.Web.HttpUtility.ParseQueryString(query)

                ' Posts the parsed values and blocks until the server answers; the response bytes
                ' are not used.
                Dim response As Byte() = client.UploadValues(address, EM.C(54753), values)
            End Using

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds the end report through KB and posts it the same way as LB; any failure is
    ''' swallowed, so the caller never learns whether it was sent.
    ''' </summary>
    Public Shared Sub MB()

        Try
            KB()

            Dim report As String = GB()

            Using client As New System.Net.WebClient

                Dim separator As Integer
                separator = report.IndexOf(EM.C(10070))

                Dim query As String
                query = report.Substring(separator + 1)

                Dim address As String
                address = report.Substring(0, separator)

                Dim values As System.Collections.Specialized.NameValueCollection
                values = System.Web.HttpUtility.ParseQueryString(query)

                Dim response As Byte() = client.UploadValues(address, EM.C(54753), values)
            End Using

        Catch ex As Exception
        End Try

    End Sub

End Class
