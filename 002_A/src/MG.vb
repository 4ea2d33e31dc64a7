Imports System.Configuration
Imports System.Reflection

Public Class MG

    ''' <summary>
    ''' Reads six characters as yy, mm and dd and adds 2000 to yy, so years fall in 2000 to 2099.
    ''' Nothing, or a length other than six, returns DateTime.MinValue. Non-digit text makes
    ''' Integer.Parse throw, and an impossible month or day makes the DateTime constructor throw.
    ''' </summary>
    Public Shared Function DateFromYyMmDd(dateText As String) As DateTime

        Dim valid As Boolean = False
        If dateText Is Nothing Then
            valid = False
        ElseIf dateText.Length <> 6 Then
            valid = False
        Else
            valid = True
            Dim yy, mm, dd As Integer

            yy = Integer.Parse(dateText.Substring(0, 2)) + 2000
            mm = Integer.Parse(dateText.Substring(2, 2))
            dd = Integer.Parse(dateText.Substring(4, 2))

            Dim dt As New DateTime(yy, mm, dd)
            Return dt
        End If

        Dim caption As String = EM.C(47307)
        Dim msg As String = "date_str must be in yymmdd format. Invalid: '" + dateText + "'."
        msg += EM.C(47380)
        Return DateTime.MinValue
    End Function

    ''' <summary>
    ''' Scans each row for runs of pixels that are not the key colour and unions each run as a
    ''' rectangle one pixel high. The key is rebuilt opaque from its RGB parts. A pixel is therefore
    ''' left out only if it is fully opaque with that RGB, and a partly transparent pixel of the
    ''' same RGB stays in the region.
    ''' </summary>
    Public Shared Function RegionFromBitmap(bm As Bitmap, transparentColor As Color) As Region

        Dim keyColor As Color = Color.FromArgb(transparentColor.R, transparentColor.G, transparentColor.B)
        Dim result_region As New Region
        result_region.MakeEmpty()
        Dim current_rectangle As New Rectangle(0, 0, 0, 0)
        Dim inRun As Boolean = False
        Dim x As Integer
        Dim y As Integer
        For y = 0 To bm.Height - 1
            For x = 0 To bm.Width - 1
                If inRun = False Then
                    If bm.GetPixel(x, y).ToArgb <> keyColor.ToArgb Then
                        inRun = True
                        current_rectangle.X = x
                        current_rectangle.Y = y
                        current_rectangle.Height = 1
                    End If
                Else
                    If bm.GetPixel(x, y).ToArgb = keyColor.ToArgb Then
                        inRun = False
                        ' The run ends at the first key pixel, so the width counts only the pixels
                        ' before it. A row of key, key, X, X, key gives X = 2 and Width = 2.
                        current_rectangle.Width = x - current_rectangle.X
                        result_region.Union(current_rectangle)
                    End If
                End If
            Next
            ' A run still open at the end of the row is closed against the bitmap width. Without
            ' this, pixels touching the right edge would be lost, and the run would carry into the
            ' next row.
            If inRun = True Then
                inRun = False
                current_rectangle.Width = bm.Width - current_rectangle.X
                result_region.Union(current_rectangle)
            End If
        Next

        Return result_region
    End Function

    ''' <summary>
    ''' Returns the top-left offset that places inputSize inside outputSize, and the offsets go
    ''' negative when the input is larger. The centred cases divide as Double, and CInt rounds
    ''' halves to even: (101 - 50) / 2 = 25.5 gives 26, and (103 - 50) / 2 = 26.5 also gives 26.
    ''' </summary>
    Public Shared Function GetAlignedLocation(ByVal inputSize As Size, ByVal outputSize As Size, ByVal alignment As ContentAlignment) As Point
        Dim result_point As New Point

        Select Case alignment
            Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                result_point.X = 0
            Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
                result_point.X = CInt((outputSize.Width - inputSize.Width) / 2)
            Case ContentAlignment.BottomRight, ContentAlignment.MiddleRight, ContentAlignment.TopRight
                result_point.X = outputSize.Width - inputSize.Width
        End Select

        Select Case alignment
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                result_point.Y = 0
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                result_point.Y = CInt((outputSize.Height - inputSize.Height) / 2)
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                result_point.Y = outputSize.Height - inputSize.Height
        End Select
        Return result_point
    End Function

    ''' <summary>
    ''' Compares aspect ratios as Doubles. A bitmap relatively taller than the box fills the box
    ''' height, otherwise the box width. E.g. 400x200 into 300x300: 2.0 is not below 1.0, so Width =
    ''' 300 and Height = 300 * 200 / 400 = 150.
    ''' </summary>
    Public Shared Function ScaleToFit(ByVal bitmapSIZE As Size, ByVal pictureboxSize As Size) As Size
        Dim scaledSize As Size


        If (bitmapSIZE.Width / bitmapSIZE.Height) < (pictureboxSize.Width / pictureboxSize.Height) Then
            scaledSize.Height = pictureboxSize.Height
            scaledSize.Width = CInt(((pictureboxSize.Height * bitmapSIZE.Width) / bitmapSIZE.Height))
        Else
            scaledSize.Width = pictureboxSize.Width
            scaledSize.Height = CInt(((pictureboxSize.Width * bitmapSIZE.Height) / bitmapSIZE.Width))
        End If

        Return scaledSize
    End Function

    ''' <summary>
    ''' Searches depth-first. Each child's name is compared before that child's own children are
    ''' searched, so the first match in collection order wins. The starting control itself is never
    ''' compared.
    ''' </summary>
    Public Shared Function FindControl(ByVal controlName As String, ByVal control As Control) As Control
        If control.Controls.Count < 1 Then
            Return Nothing
        End If
        For Each cntrl As Control In control.Controls
            If (cntrl.Name = controlName) Then
                Return cntrl
            Else
                cntrl = FindControl(controlName, cntrl)
                If Not (cntrl Is Nothing) Then
                    Return cntrl
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the item at index 0 of the top-level control's Controls collection, which follows
    ''' collection order, not tab order. A control with no top-level parent is ignored.
    ''' </summary>
    Public Shared Sub FocusFirstControl(ByVal focus_dest As Control)
        If Not (focus_dest.TopLevelControl Is Nothing) Then
            focus_dest.TopLevelControl.Controls.Item(0).Select()
        End If
    End Sub

    ''' <summary>
    ''' IndexOf &gt; 0 misses a match at position 0, and StartsWith covers that case, so together
    ''' they accept a match anywhere. IgnoreCase lower-cases both strings, and an empty SearchFor
    ''' matches.
    ''' </summary>
    Public Shared Function ContainsText(ByVal SearchFor As String, ByVal SearchIn As String, ByVal IgnoreCase As Boolean) As Boolean
        Dim found As Boolean = False

        If IgnoreCase Then
            SearchIn = SearchIn.ToLower
            SearchFor = SearchFor.ToLower
        End If
        found = (SearchIn.IndexOf(SearchFor) > 0)
        If Not found Then
            found = SearchIn.StartsWith(SearchFor)
        End If

        Return found

    End Function

    ''' <summary>
    ''' Returns False when the my_config setting, trimmed and lower-cased, is "nd", which includes a
    ''' missing or empty setting through the default. Otherwise it returns True only when now is
    ''' after ExpiredDate and on or before NotWonDate, or fewer than 210 whole days after
    ''' NotWonDate.
    ''' </summary>
    Private Shared Function IsGracePeriodActive() As Boolean
        Dim InputString As String
        Dim NotWonDate, ExpiredDate As DateTime
        Dim current_date As DateTime
        Dim NOT_WON_GNP As Boolean

        InputString = (MG.GetAppSetting("my_config", "nd"))

        NOT_WON_GNP = (0 <> String.Compare(InputString.Trim.ToLower, "nd"))

        If NOT_WON_GNP Then
        Else
            Return NOT_WON_GNP
        End If

        Dim EXPIRED_GNP As Boolean = False

        NotWonDate = New DateTime(2012, 10, 1)
        ExpiredDate = New DateTime(2012, 5, 1)

        current_date = DateTime.Now

        If DateTime.Compare(current_date, NotWonDate) <= 0 Then
            If DateTime.Compare(current_date, ExpiredDate) > 0 Then
                EXPIRED_GNP = True
            End If

        ElseIf DateTime.Compare(current_date, NotWonDate) > 0 Then
            Dim Span As System.TimeSpan
            Span = current_date.Subtract(NotWonDate)
            Dim days As Integer = Span.Days
            If days < 210 Then
                EXPIRED_GNP = True
            End If
        End If

        Dim qweq As Boolean = NOT_WON_GNP And EXPIRED_GNP

        IsGracePeriodActive = qweq

    End Function

    ''' <summary>
    ''' Major versions 4 and 5, and 6 with minor 0, 1 or 2, return True with no dialog. On any other
    ''' version the notice is shown, and the result is True only if the user picks Cancel, which is
    ''' offered only while IsGracePeriodActive holds.
    ''' </summary>
    Public Shared Function RunningOnUnsupportedWindowsVersion() As Boolean
        Dim ue As Boolean = False
        Dim windowsMajor As Integer = System.Environment.OSVersion.Version.Major
        Dim windowsMinor As Integer = System.Environment.OSVersion.Version.Minor
        Dim windowsbuild As Integer = System.Environment.OSVersion.Version.Build

        Select Case windowsMajor

            Case 4
                ue = True '<--obsolete
            Case 5
                ue = True '<--obsolete
            Case 6
                Select Case windowsMinor
                    Case 0
                        ue = True
                    Case 1
                        ue = True
                    Case 2
                        ue = True
                End Select

            Case Else
        End Select

        If ue = False Then
            Dim allowCancel As Boolean = IsGracePeriodActive()
            Dim b, c As String
            c = UG.RB()
            ' Major and minor are joined with no separator, so 10 and 0 give "100", and
            ' versionInfo reads c + ".100." + build.
            Dim windowsVersion As String = CStr(windowsMajor) & CStr(windowsMinor)
            Dim versionInfo As String = c + "." + windowsVersion + "." + CStr(windowsbuild)
            Dim caption As String = "Outdated program version"
            b = ""
            b += Environment.NewLine + "MANY newer Windows features will not be available for this application because"
            b += Environment.NewLine
            b += Environment.NewLine + "There is now a program upgrade available for this version of Windows."
            b += Environment.NewLine + EM.C(10923)
            b += Environment.NewLine
            b += Environment.NewLine + EM.C(40975) + versionInfo

            Dim mbb As MessageBoxButtons
            mbb = MessageBoxButtons.OK

            If allowCancel Then

                mbb = MessageBoxButtons.OKCancel

            End If

            Dim drEE As DialogResult = MessageBox.Show(b, caption, mbb)
            If DialogResult.Cancel = drEE Then
                ue = True
            End If
        End If
        Return ue
    End Function

    ''' <summary>
    ''' An empty SystemInformation.UserName is reported as "n/a".
    ''' </summary>
    Public Shared Function CurrentUser() As String
        Dim R As String = System.Windows.Forms.SystemInformation.UserName
        If R.Length = 0 Then R = "n/a"
        Return R
    End Function

    ''' <summary>
    ''' Reports the version of the assembly that contains this class, as Major.Minor.Build.Revision.
    ''' </summary>
    Public Shared Function CurrentVersion() As String
        Dim R As String
        Dim t As Type = GetType(FG)
        R = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        Return R
    End Function

    Public Shared Function CompatibilityModeVersionText() As String
        Dim R As String = (MG.GetAppSetting("mc2_compatibility_mode_version_text_byte_order", ""))
        Return R
    End Function

    ''' <summary>
    ''' A missing key (AppSettings returns Nothing), an empty value and any exception while reading
    ''' the configuration all yield defaultValue. Whitespace-only values are returned unchanged.
    ''' </summary>
    Public Shared Function GetAppSetting(key As String, defaultValue As String) As String
        Dim R As String = Nothing
        Try
            R = ConfigurationManager.AppSettings(key)
        Catch ex As ConfigurationException
            R = defaultValue
        Catch ex As Exception
            R = defaultValue
        End Try

        If R Is Nothing Then
            R = defaultValue
        ElseIf R.Length = 0 Then
            R = defaultValue
        End If

        Return R
    End Function

End Class
