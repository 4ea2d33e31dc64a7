Imports A

''' <summary>
''' The licence manager (WE for a CH) and the rules the licence check AI rests on. Modal dialogs
''' are driven from a timer that runs inside their message loop.
''' </summary>
Public Class LicenceTests

    Private Shared Function NewLicence() As CH
        Dim licence As New CH()
        licence.KJ = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "lic-" & Guid.NewGuid().ToString("N"))
        Return licence
    End Function

    ''' <summary>
    ''' The dialog's control with the designer name given.
    ''' </summary>
    Private Shared Function Part(Of T As Control)(ByVal dialog As WE, ByVal name As String) As T
        Return CType(dialog.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Runs action once on the open WE, from a timer, while show runs the dialog. Both run on a
    ''' thread of their own, so a quit message another test left behind can't end the dialog.
    ''' </summary>
    Private Shared Function Drive(Of T)(ByVal show As Func(Of T), ByVal action As Action(Of WE)) As T
        Dim result As T
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(
            Sub()
                Dim timer As New Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        Dim dialog As WE = Application.OpenForms.OfType(Of WE)().FirstOrDefault(Function(f) f.Visible)
                        If dialog Is Nothing Then Return
                        timer.Stop()
                        Try
                            action(dialog)
                        Catch ex As Exception
                            failure = ex
                        End Try
                        If dialog.Visible Then dialog.Close()
                    End Sub
                timer.Start()
                Try
                    result = show()
                Catch ex As Exception
                    failure = ex
                Finally
                    timer.Dispose()
                End Try
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw New Exception("in the dialog: " & failure.Message, failure)
        Return result
    End Function

    <Fact>
    Public Sub LicenceManager_RefusesEmptyAndMadeUpKeys_ExitCancels()
        Dim licence As CH = NewLicence()
        Dim accepted As Boolean = Drive(AddressOf licence.ZE,
            Sub(dialog)
                Assert.True(Part(Of Panel)(dialog, "pnlLicenseExplanation").Visible)
                Part(Of Button)(dialog, "btnEnterLicense").PerformClick()
                Assert.True(Part(Of Panel)(dialog, "pnlBtnEnterLicense").Visible)

                Part(Of TextBox)(dialog, "txtLicenseKey").Text = ""
                Part(Of Button)(dialog, "btnUnlock").PerformClick()
                Assert.True(Part(Of Label)(dialog, "lblWarning").Visible)

                ' Back and Enter licence again: showing the key panel hides the last warning.
                Part(Of Button)(dialog, "btnBack_pnlEnterLicense").PerformClick()
                Part(Of Button)(dialog, "btnEnterLicense").PerformClick()
                Assert.False(Part(Of Label)(dialog, "lblWarning").Visible)

                Part(Of TextBox)(dialog, "txtLicenseKey").Text = "QUJDRC1NQURFLVVQLUtFWS0xMjM0NQ=="
                Part(Of Button)(dialog, "btnUnlock").PerformClick()
                Assert.True(Part(Of Label)(dialog, "lblWarning").Visible)
                Assert.True(Part(Of Panel)(dialog, "pnlBtnEnterLicense").Visible)
                Assert.NotEqual(YH.Valid, dialog._validStateInfo.TD)

                Part(Of Button)(dialog, "btnBack_pnlEnterLicense").PerformClick()
                ' With a main window open (FG.A set) Back itself exits.
                If dialog.Visible Then Part(Of Button)(dialog, "btnExitProgram").PerformClick()
            End Sub)
        Assert.False(accepted)
        Assert.True(licence.LE())
        Assert.NotEqual(YH.Valid, licence.TD)
        Assert.Equal("", licence.RF)
    End Sub

    <Fact>
    Public Sub EnterLicenceFromHelp_OpensOnKeyEntry()
        Dim licence As CH = NewLicence()
        Dim opened As Boolean = False
        Dim accepted As Boolean = Drive(AddressOf licence.BF,
            Sub(dialog)
                opened = Part(Of Panel)(dialog, "pnlBtnEnterLicense").Visible
                Part(Of Button)(dialog, "btnBack_pnlEnterLicense").PerformClick()
                ' With a main window open (FG.A set) Back itself exits.
                If dialog.Visible Then Part(Of Button)(dialog, "btnExitProgram").PerformClick()
            End Sub)
        Assert.True(opened)
        Assert.False(accepted)
        Assert.True(licence.LE())
    End Sub

    <Fact>
    Public Sub Record_ThatDoesNotParseOrVerify_IsNotValid()
        Dim licence As CH = NewLicence()
        licence.RF = "not a licence record!"
        Assert.Equal(YH.Invalid, licence.TD)
    End Sub

    <Fact>
    Public Sub Record_RunOutDatesAndCounters_AreNotValid()
        Dim licence As CH = NewLicence()
        Dim machine As String = licence.SH()
        Dim payload As Func(Of String, Byte()) = Function(limits) System.Text.Encoding.UTF8.GetBytes("<licence id=""7"" machine=""" & machine & """ " & limits & "/>")

        licence.TI(payload("end=""2001-01-01"""))
        Assert.Equal(YH.Expired, licence.CheckRules())
        licence.TI(payload("start=""2999-01-01"""))
        Assert.Equal(YH.NotYetValid, licence.CheckRules())

        licence.TI(payload("uses=""2"""))
        licence.MJ()
        licence.MJ()
        licence.MJ()
        Assert.Equal(YH.UsageExceeded, licence.CheckRules())

        licence.TI(payload("days=""3"""))
        licence.Usage.DB = 5
        Assert.Equal(YH.UsageExceeded, licence.CheckRules())

        licence.TI(System.Text.Encoding.UTF8.GetBytes("<licence machine=""00"" />"))
        Assert.Equal(YH.MachineMismatch, licence.CheckRules())
    End Sub

    <Fact>
    Public Sub Signature_FromOwnKeyGenerator_FailsOnOneChangedByte()
        Dim pair As YI = GJ.M(256)
        Dim privateBlob As Byte() = CType(pair.E, FJ).AB()
        Dim publicBlob As Byte() = WI.O(privateBlob)
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes("<licence id=""42""/>")
        Dim signature As Byte() = WI.N(privateBlob, data)

        Assert.True(WI.C(data, signature, publicBlob))
        data(3) = CByte(data(3) Xor 1)
        Assert.False(WI.C(data, signature, publicBlob))
    End Sub

    <Fact>
    Public Sub UsageLog_SentToServer_IsRefused()
        Dim port As Integer
        Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port
        probe.Stop()
        Using server As New LicenceServer.StandIn("http://localhost:" & port & "/")
            Dim licence As CH = NewLicence()
            licence.TF = "http://localhost:" & port & "/"
            Dim log As New NJ()
            log.VB = licence
            Dim refusal As System.Net.WebException = Assert.Throws(Of System.Net.WebException)(Function() log.AC(New Byte() {1, 2, 3}))
            Assert.Equal(System.Net.WebExceptionStatus.ProtocolError, refusal.Status)
            Assert.Equal(System.Net.HttpStatusCode.Forbidden, CType(refusal.Response, System.Net.HttpWebResponse).StatusCode)
        End Using
    End Sub

End Class
