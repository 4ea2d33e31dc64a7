''' <summary>
''' EG runs start-up in J and keeps the licence object and start-up state that the rest of the
''' program reads through D and E.
''' </summary>
Friend Module EG

    ''' <summary>
    ''' Starts as DG.A and changes to DG.D only when the licence check in J passes.
    ''' </summary>
    Private m_state As DG = DG.A
    Private m_licence As CH = Nothing

    Public Function D() As CH
        Return m_licence
    End Function

    Public Function E() As DG
        Return m_state
    End Function

    ''' <summary>
    ''' Every call replaces the stored licence with a new CH and returns what its ZE reports.
    ''' </summary>
    Public Function I() As Boolean
        m_licence = New CH
        Dim loaded As Boolean = m_licence.ZE()
        Return loaded
    End Function

    <STAThread()>
    Public Sub Main()
        J()
    End Sub

    ''' <summary>
    ''' STAThread gives the Windows Forms and ActiveX code a single-threaded apartment. J runs its
    ''' steps in order: read a setting, show the splash, set the component licence keys, set up
    ''' tracing and culture, run the start-up checks, and open the main window only if the licence
    ''' is valid. Each early step reports its own errors and carries on.
    ''' </summary>
    <STAThread()> _
    Public Sub J()
        Dim traceListener As TextWriterTraceListener
        Dim cancelled As Boolean
        Dim isValid As Boolean

        Try
            ' Reading a setting raises a bad configuration file as ConfigurationException, which
            ' gets its own message; any other failure gets a generic one, and start-up continues
            ' either way.
            Dim setting As String = System.Configuration.ConfigurationManager.AppSettings(EM.C(40581))
        Catch ex As System.Configuration.ConfigurationException
            Dim msgForm As AF
            Dim msgText As String
            Dim msgTitle As String = EM.C(40596)
            msgText = EM.C(40651) + ex.ToString
            msgForm = New AF
            msgForm.ShowMessage(msgTitle, msgText)
            msgForm.ShowDialog()
            msgForm.Dispose()
        Catch ex As Exception
            Dim msgForm As AF
            Dim msgText As String
            Dim msgTitle As String = EM.C(40716)
            msgText = ex.ToString
            msgForm = New AF
            msgForm.ShowMessage(msgTitle, msgText)
            msgForm.ShowDialog()
            msgForm.Dispose()
        End Try

        Try
            Dim splash As New LF
            splash.Show()
            splash.M.Refresh()
            ' DoEvents lets the splash paint before the slower steps below run on this same
            ' thread.
            Application.DoEvents()
        Catch ex As Exception
            Dim msgForm As AF
            Dim msgText As String
            Dim msgTitle As String = EM.C(40735)
            msgText = ex.ToString
            msgForm = New AF
            msgForm.ShowMessage(msgTitle, msgText)
            msgForm.ShowDialog()
            msgForm.Dispose()
        End Try

        ' The keys are set before FG, or any other form using these components, is created.
        Xceed.SmartUI.Licenser.LicenseKey = EM.C(40758)
        Xceed.Zip.Licenser.LicenseKey = EM.C(40803)

        traceListener = Nothing
        Try
            ' Trace output goes to the console; the listener is removed only after the main window
            ' has closed.
            traceListener = New TextWriterTraceListener(Console.Out)
            Trace.Listeners.Add(traceListener)
            ' The thread gets a fixed culture with user overrides off and its own group and
            ' decimal separators, so number formatting does not follow machine settings.
            Dim culture As New System.Globalization.CultureInfo(EM.C(23006), False)
            culture.NumberFormat.NumberGroupSeparator = EM.C(5364)
            culture.NumberFormat.NumberDecimalSeparator = EM.C(828)
            System.Threading.Thread.CurrentThread.CurrentCulture = culture
        Catch ex As Exception
            Dim msgForm As AF
            Dim msgText As String
            Dim msgTitle As String = EM.C(40848)
            msgText = ex.ToString
            msgForm = New AF
            msgForm.ShowMessage(msgTitle, msgText)
            msgForm.ShowDialog()
            msgForm.Dispose()
        End Try

        isValid = False
        cancelled = False
        Try
            ' If either check fails, J returns at once without showing any message.
            If Not DH.A() Then
                Return
            End If

            If Not MG.RunningOnUnsupportedWindowsVersion() Then
                Return
            End If

            Telsavex.mc.mcGlobals.cmcFiles.ZC()

            ' isValid becomes True only when the licence loads and TD reads YH.Valid. An exception
            ' here leaves it False, which leads to the licence message below.
            If I() Then
                Dim licence As CH = D()
                If licence.TD = YH.Valid Then
                    isValid = True
                    m_state = DG.D
                End If
            End If
        Catch ex As Exception
            Dim msgForm As AF
            Dim msgText As String
            Dim msgTitle As String = EM.C(40873)
            msgText = ex.ToString
            msgForm = New AF
            msgForm.ShowMessage(msgTitle, msgText)
            msgForm.ShowDialog()
            msgForm.Dispose()
        End Try

        If Not cancelled Then
            If isValid Then
                Dim mainForm As FG = Nothing
                ' A missing file is shown and rethrown, ending start-up. ActiveX state errors are
                ' rethrown without a message. HtmlEditorException and DivideByZeroException are
                ' swallowed, so mainForm stays Nothing and Application.Run is skipped. Anything
                ' else is shown and rethrown.
                Try
                    mainForm = New FG
                Catch ex As System.IO.FileNotFoundException
                    Dim msgForm As AF
                    Dim msgText As String
                    Dim msgTitle As String = EM.C(40716)
                    msgText = ex.ToString
                    msgForm = New AF
                    msgForm.ShowMessage(msgTitle, msgText)
                    msgForm.ShowDialog()
                    msgForm.Dispose()
                    Throw
                Catch ex As AxHost.InvalidActiveXStateException
                    Throw
                Catch ex As onlyconnect.HtmlEditorException
                Catch ex As DivideByZeroException
                Catch ex As Exception
                    Dim msgForm As AF
                    Dim msgText As String
                    Dim msgTitle As String = EM.C(40716)
                    msgText = ex.ToString
                    msgForm = New AF
                    msgForm.ShowMessage(msgTitle, msgText)
                    msgForm.ShowDialog()
                    msgForm.Dispose()
                    Throw
                End Try

                If mainForm IsNot Nothing Then
                    ' Application.Run blocks until the main window closes.
                    Application.Run(mainForm)
                End If

                Trace.Listeners.Remove(traceListener)
            End If

            If Not isValid Then
                Dim msgText As String
                Dim msgTitle As String = EM.C(40900)
                Dim licence As CH = D()
                msgText = ""
                Dim culture As System.Globalization.CultureInfo
                Dim startDate As String
                Dim endDate As String
                Dim checkDate As String
                Dim msgForm As AF

                ' The details are built only when LE returns False. Otherwise msgText stays empty,
                ' no dialog is shown, and only the splash is closed.
                If Not licence.LE() Then
                    msgText = EM.C(40921) + Environment.NewLine
                    culture = New System.Globalization.CultureInfo(EM.C(23006), False)
                    Dim licenceDate As DateTime = licence.HH
                    ' All three dates use the same fixed culture and format string, so their
                    ' layout does not follow the thread culture set earlier.
                    startDate = licenceDate.ToString(EM.C(40962), culture)
                    licenceDate = licence.FH
                    endDate = licenceDate.ToString(EM.C(40962), culture)
                    licenceDate = licence.KH
                    checkDate = licenceDate.ToString(EM.C(40962), culture)
                    msgText += Environment.NewLine
                    msgText = msgText + EM.C(40975) + Environment.NewLine
                    msgText = msgText + EM.C(40990) + CStr(licence.RG) + Environment.NewLine
                    msgText = msgText + EM.C(41001) + startDate + Environment.NewLine
                    msgText = msgText + EM.C(41016) + endDate + Environment.NewLine
                    msgText = msgText + EM.C(41031) + checkDate + Environment.NewLine
                    msgText = msgText + EM.C(41046) + CStr(licence.TD) + Environment.NewLine
                    msgText += Environment.NewLine
                    msgText = msgText + EM.C(41057) + Environment.NewLine
                    msgText = msgText + EM.C(41130) + Environment.NewLine
                End If

                If msgText IsNot Nothing Then
                    If msgText.Length > 0 Then
                        msgForm = New AF
                        msgForm.ShowMessage(msgTitle, msgText)
                        msgForm.Width = 400
                        msgForm.ShowDialog()
                        msgForm.Dispose()
                    End If
                End If

                ' LF.A is used as a shared instance; closing and disposing it here removes the
                ' splash on the invalid-licence path.
                LF.A.Close()
                LF.A.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' DG values are 0, 1 and 3; E returns the current one.
    ''' </summary>
    Public Enum DG As Integer
        A = 0
        C = 1
        D = 3
    End Enum

End Module
