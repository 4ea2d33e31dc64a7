Option Strict On
Imports System.Text

''' <summary>
''' Dialog form that shows one of four panels at a time beside the pnlBtns allowance strip. SwitchTo
''' does the panel swap. _validStateInfo holds the licence state that every panel reads, and
''' btnUnlock_Click may replace it. ShowDialogEx is the entry point: it decides whether to show the
''' form at all and then how to treat the result.
''' </summary>
<CLSCompliant(False)> _
Public Class WE
#Region "Fields"
    Private _ProductName As String = EM.C(29714)
    Private _ProductID As String = EM.C(29795)
    Private _ProductVersion As String = EM.C(29866)
    ''' <summary>
    ''' VB runs field initializers in declaration order, so _ProductID must stay declared above this
    ''' line or the URL would be built with Nothing in its middle.
    ''' </summary>
    Private _PShopUrl As String = EM.C(29915) + _ProductID + EM.C(828)

    Private _BtnEnterLicense_Caption As String = EM.C(29966)

    Private _Remainingdays_Text As String = EM.C(29999)
    Private _NoRenewalAvailable_Text As String = EM.C(30357)
    Private _LicenseExplanation_Text As String = EM.C(30549)
    Private _NewVersion_Text As String = EM.C(30576)

    ''' <summary>
    ''' This text is later used as a String.Format template with a single argument, so a stray brace
    ''' in any EM.C piece would throw FormatException when the offline panel opens.
    ''' </summary>
    Private _evaluationAllowanceExplanation_Text As String = EM.C(30800) & Environment.NewLine & EM.C(30857) & Environment.NewLine & Environment.NewLine & EM.C(30918) & Environment.NewLine & EM.C(30953) & Environment.NewLine & EM.C(30964)

    ''' <summary>
    ''' Like _btnPurchase_Link below, this copies a field declared earlier, so the defaults depend
    ''' on that declaration order.
    ''' </summary>
    Private _btnUpdate_caption As String = _ProductVersion
    ''' <summary>
    ''' Load reads this to choose the first panel, and ShowDialogEx reads it to decide whether to
    ''' skip the dialog, so it must be set before either runs.
    ''' </summary>
    Private _stateToUse As XE = XE.A
    Private _isLicenseExpired As Boolean = False
    Private _btnPurchase_Link As String = _ProductName
    Friend _openingFromSettings As Boolean = False
    ''' <summary>
    ''' Load reaches OnleftPanelStateChanged, which dereferences this field, so it must be set
    ''' before the form loads; the parameterless constructor alone leaves it Nothing.
    ''' </summary>
    Friend _validStateInfo As AI
    ''' <summary>
    ''' Filled only in Load; SwitchTo loops over it, and For Each over a Nothing array throws, so no
    ''' panel switch may happen before Load.
    ''' </summary>
    Private _ctps() As Panel
    ''' <summary>
    ''' When True, Dialog_Closing leaves DialogResult alone, so closing a modal form this way ends
    ''' with Cancel instead of OK.
    ''' </summary>
    Private _userWantsToStartProgram As Boolean = False

    ''' <summary>
    ''' Whitelist of characters that NormalizeLicKey keeps.
    ''' </summary>
    Friend Shared ReadOnly _validationEntry As String = EM.C(29582)
#End Region

    Friend Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal validStateInfo As AI)
        Me.New()
        _validStateInfo = validStateInfo
        Icon = Telsavex.mc.Res.cmcgRes2.mcGetResourceIcon("mc64_14.ico")

        ' Always True on this path, so SwitchTo_pnlBtnEnterLicense always shows
        ' btnOfflineActivation.
        IsLicenseExpired = True
        Me.btnOfflineActivation.Text = _LicenseExplanation_Text
        Me.lblCopyAndSendThisID.Text = _NewVersion_Text
        ControlBox = False
        Dim tmp As Integer = 0

        Me.lblRemainingDayes.Font = New Font(Me.lblCopyAndSendThisID.Font, FontStyle.Bold)
        Me.lblNewVersion.Font = New Font(Me.lblCopyAndSendThisID.Font, FontStyle.Bold)

        ' Runs before lblLicenseExplanation is resized, so it uses the designer height: 41 - 10
        ' gives 31.
        tmp = 10
        Me.lblRemainingDayes.Height = Me.lblLicenseExplanation.Height - tmp

        ' Grows the label by 30 and moves it up by 30 (height 41 to 71, top 55 to 25), so its
        ' bottom edge stays at 96.
        tmp = 30
        Me.lblLicenseExplanation.Height += tmp
        Me.lblLicenseExplanation.Top -= tmp

        Me.txtComputerID.Multiline = True
        ' The box grows from 21 to 121, so its bottom moves from 94 to 194; moving the copy button
        ' down by the same 100 (97 to 197) keeps it just below the box.
        tmp = 100
        Me.txtComputerID.Height += tmp
        Me.btnCopyComputerID.Top += tmp

        ' In demo mode the back buttons get other captions, and their handlers close the form
        ' instead of going back.
        If IsDemo() Then
            Me.btnBack_pnlEnterLicense.Text = EM.C(23144)
            Me.btnBack_pnlOfflineActivation.Text = EM.C(23193)
        End If
    End Sub

#Region "Events"

    ''' <summary>
    ''' Connected through Handles to btnEnterLicense, whatever the method name suggests.
    ''' </summary>
    Private Sub btnShowManual_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnterLicense.Click
        Call Me.SwitchTo(Me.pnlBtnEnterLicense)

    End Sub
    Private Sub btnPurchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPurchase.Click
        ' Any failure to launch the URL is swallowed, so the dialog stays open with no message.
        Try
            OpenUrl(_btnPurchase_Link)
        Catch
        End Try
    End Sub

    Public Property btnUpdate_caption() As String
        Get
            Return Me._btnUpdate_caption
        End Get
        Set(ByVal Value As String)
            Me._btnUpdate_caption = Value
        End Set
    End Property
    Public Property stateToUse() As XE
        Get
            Return _stateToUse
        End Get
        Set(ByVal value As XE)
            _stateToUse = value
        End Set
    End Property


    Public Property IsLicenseExpired() As Boolean
        Get
            Return Me._isLicenseExpired
        End Get
        Set(ByVal Value As Boolean)
            Me._isLicenseExpired = Value
        End Set
    End Property
    Public Property btnPurchase_Link() As String
        Get
            Return Me._btnPurchase_Link
        End Get
        Set(ByVal Value As String)
            Me._btnPurchase_Link = Value
        End Set
    End Property
    Public Property openingFromSettings() As Boolean
        Get
            Return _openingFromSettings
        End Get
        Set(ByVal value As Boolean)
            _openingFromSettings = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters: rebuild the left strip, hide and undock every panel, fill the target's
    ''' texts, then show and fill-dock only the target. That leaves a single Fill panel beside the
    ''' Left-docked pnlBtns. A panel without a branch is shown without any text setup.
    ''' </summary>
    Private Sub SwitchTo(ByVal currentPanel As Panel)
        Me.OnleftPanelStateChanged()
        For Each ctp As Panel In Me._ctps
            ctp.Visible = False
            ctp.Dock = DockStyle.None
        Next ctp
        If currentPanel Is pnlLicenseExplanation Then
            Me.SwitchTo_LicenseExpalanationPnl()
        ElseIf currentPanel Is Me.pnlBtnEnterLicense Then
            Me.SwitchTo_pnlBtnEnterLicense()
        ElseIf currentPanel Is Me.pnlOfflineActivation Then
            Me.SwitchTo_pnlOfflineActivation()
        ElseIf currentPanel Is Me.pnlBtnOfflineActivation Then
            Me.SwitchTo_pnlBtnOfflineActivation()
        End If
        currentPanel.Visible = True
        currentPanel.Dock = DockStyle.Fill

        ' Forces docking to be recomputed at once after the Visible and Dock changes.
        Me.PerformLayout()
    End Sub

    Private Sub SwitchTo_pnlBtnOfflineActivation()
        Me.txtComputerID.Text = String.Format(Me._evaluationAllowanceExplanation_Text, _validStateInfo.SH())
    End Sub

    ''' <summary>
    ''' Two checks run in turn; when both fail, the no-renewal text wins because it is written last.
    ''' </summary>
    Private Sub SwitchTo_LicenseExpalanationPnl()

        lblRemainingDayes.Text = _PShopUrl

        Me.lblRemainingDayes2.Text = EM.C(27785) + Me._btnUpdate_caption + EM.C(27838)
        Me.lblExplanationFootnote.Text = EM.C(28000) + Me._ProductID + EM.C(28025)
        Me.lblStart.Text = EM.C(28102) + Me._btnUpdate_caption + EM.C(28119)


        Me.btnDemo.Text = _BtnEnterLicense_Caption
        ' Expired means OJ() is True or the current time is past HH; either one disables the demo
        ' button.
        If _validStateInfo.OJ() OrElse ((DateTime.Now > _validStateInfo.HH)) Then
            Me.lblLicenseExplanation.Text = Me._Remainingdays_Text
            Me.lblLicenseExplanation.ForeColor = Color.Red

            Me.btnDemo.Enabled = False
        Else
            Me.lblLicenseExplanation.Text = EM.C(28200) & _ProductVersion & EM.C(28235) + btnDemo.Text + EM.C(28262)
        End If
        If CH.AF(_validStateInfo) Then
        Else
            Me.lblLicenseExplanation.Text = _NoRenewalAvailable_Text
            Me.lblLicenseExplanation.ForeColor = Color.Red
            Me.btnDemo.Enabled = False
        End If
    End Sub


    Private Sub SwitchTo_pnlBtnEnterLicense()
        Me.lblEnterLicenseKey.Text = EM.C(28293) + Me._btnUpdate_caption + EM.C(28348)
        ' Hides any warning left from an earlier unlock attempt each time the panel is shown.
        Me.lblWarning.Visible = False
        Me.btnOfflineActivation.Visible = IsLicenseExpired
    End Sub

    Private Sub SwitchTo_pnlOfflineActivation()
        Me.lblNewVersion.Text = _PShopUrl
        Me.lblLicenseExplanation_Again.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the left strip. It is shown only when RF is neither Nothing nor empty and either
    ''' NJ() is True or the dialog was opened from settings with LH True. For example, RF set, NJ()
    ''' False and not opened from settings hides the strip.
    ''' </summary>
    Private Sub OnleftPanelStateChanged()
        Dim stateInfo As AI = _validStateInfo
        If stateInfo.RF IsNot Nothing Then
            If stateInfo.RF = String.Empty OrElse (Not stateInfo.NJ() AndAlso (Not _openingFromSettings OrElse Not stateInfo.LH)) Then
                Me.pnlBtns.Visible = False
                Exit Sub
            End If

        Else
            pnlBtns.Visible = False
            Exit Sub
        End If
        Me.pnlBtns.Visible = True
        ' Clearing first keeps repeated SwitchTo calls from stacking duplicate bars.
        Me.pnlBtns.Controls.Clear()
        Dim pnlExpKey As Boolean = True
        If stateInfo.LG Then
            pnlExpKey = False
        End If
        Dim spgfp As YE
        Dim pgfp As YE
        ' The expiry bar appears only when LG is False, the dialog was opened from settings and LH
        ' is True.
        If pnlExpKey AndAlso _openingFromSettings AndAlso stateInfo.LH Then
            ' Whole calendar days left, clamped at 0. If HH is 10 days ahead and FH was 20 days
            ' before HH, the bar gets 10 out of a total of 20.
            Dim expLic As Integer = (stateInfo.HH.Date - DateTime.Now.Date).Days

            If expLic < 0 Then
                expLic = 0
            End If
            Dim caption As String = String.Format(EM.C(28363), stateInfo.HH.ToString(EM.C(28450)), expLic)

            spgfp = New YE(caption, expLic, (stateInfo.HH.Date - stateInfo.FH.Date).Days)
            pnlBtns.Controls.Add(spgfp)
            spgfp.Dock = DockStyle.Top
        End If

        If stateInfo.LG Then
            ' IG minus JG plus one, or 0 when negative. IG=5 with JG=2 gives 4, JG=5 gives 1, JG=7
            ' gives 0, and JG=0 gives 6, since this count has no cap at IG.
            Dim singleLic As Integer = stateInfo.IG - stateInfo.JG
            If singleLic < 0 Then
                singleLic = 0
            Else
                singleLic = singleLic + 1
            End If
            Dim caption As String = String.Format(EM.C(28473), singleLic, stateInfo.IG)
            spgfp = New YE(caption, singleLic, stateInfo.IG)
            pnlBtns.Controls.Add(spgfp)
            spgfp.Dock = DockStyle.Top
        End If

        If stateInfo.PG Then
            ' Unlike the count above, the +1 applies only below MG. With MG=3: NG=2 gives 2, NG=0
            ' stays 3, and NG=4 gives 0.
            Dim updateLic As Integer = stateInfo.MG - stateInfo.NG
            If updateLic < 0 Then
                updateLic = 0
            ElseIf updateLic < stateInfo.MG Then
                updateLic = updateLic + 1
            End If
            Dim caption As String = String.Format(EM.C(28526), updateLic, stateInfo.MG)
            pgfp = New YE(caption, updateLic, stateInfo.MG)
            pnlBtns.Controls.Add(pgfp)
            pgfp.Dock = DockStyle.Top
        End If
        If stateInfo.TG Then
            ' Same counting as the update allowance, using QG and RG.
            Dim exchangeLic As Integer = stateInfo.QG - stateInfo.RG
            If exchangeLic < 0 Then
                exchangeLic = 0
            ElseIf exchangeLic < stateInfo.QG Then
                exchangeLic = exchangeLic + 1
            End If
            Dim caption As String = String.Format(EM.C(28605), exchangeLic, stateInfo.QG)
            pgfp = New YE(caption, exchangeLic, stateInfo.QG)
            pnlBtns.Controls.Add(pgfp)
            pgfp.Dock = DockStyle.Top
        End If
        ' When CH.AF rejects the state, a red label with the TD value is docked to the bottom of
        ' the strip.
        If CH.AF(stateInfo) = False Then
            Dim lbl As New Label
            lbl.Text = EM.C(28658)
            lbl.Text = lbl.Text & Environment.NewLine & EM.C(28721) & CStr(stateInfo.TD)
            lbl.TextAlign = ContentAlignment.MiddleCenter
            lbl.ForeColor = Color.Red
            pnlBtns.Controls.Add(lbl)
            lbl.Dock = DockStyle.Bottom

        End If
    End Sub


    Private Sub COMSLicenseExplanation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Replaces the designer size: 196 + 446 gives a client area 642 wide and 390 tall.
        ' MinimumSize then takes the outer size, so the form can't shrink below it.
        Me.ClientSize = New Size(Me.pnlBtns.Width + Me.pnlLicenseExplanation.Width, Me.pnlLicenseExplanation.Height)
        MinimumSize = Size
        ' Must be built before the first SwitchTo below.
        Me._ctps = New Panel() {Me.pnlBtnEnterLicense, Me.pnlLicenseExplanation, Me.pnlOfflineActivation, Me.pnlBtnOfflineActivation}

        Me.Text = Me._btnUpdate_caption
        ' XE.A opens on the explanation panel; any other value goes straight to key entry.
        If Me._stateToUse = XE.A Then
            SwitchTo(pnlLicenseExplanation)
        Else
            SwitchTo(Me.pnlBtnEnterLicense)
        End If

    End Sub
#Region "pnlBtnEnterLicense"
    Private Sub btnLoadFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadFromFile.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = EM.C(28734)
        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' Reads the whole file into the key box; I/O exceptions are not caught here.
            Using sr As System.IO.StreamReader = System.IO.File.OpenText(dlg.FileName)
                Me.txtLicenseKey.Text = sr.ReadToEnd
            End Using
        End If
    End Sub


    Private Sub btnPasteFromClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPasteFromClipboard.Click
        'loading clipboard content into License Key textBox
        Dim iData As IDataObject = Clipboard.GetDataObject
        ' Non-text clipboard content leaves the key box unchanged.
        If iData.GetDataPresent(DataFormats.Text) Then
            Me.txtLicenseKey.Text = CType(iData.GetData(DataFormats.Text), String)
        End If
    End Sub

    ''' <summary>
    ''' The key is tested on a fresh copy of the licence state. _validStateInfo is replaced only
    ''' when the copy's TD is Valid and CH.AF accepts it, so a failed attempt never changes the
    ''' current state.
    ''' </summary>
    Private Sub btnUnlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnlock.Click
        Try
            If WE.IsArrayEmpty(Me.txtLicenseKey.Text) Then
                Me.lblWarning.Text = EM.C(28773)
                lblWarning.Visible = True
                Return
            ElseIf Not WE.IsArrayEmpty(Me.txtLicenseKey.Text) Then
                lblWarning.Text = EM.C(28925)
                ' Lets the status text paint before the check, which may take a while.
                Application.DoEvents()
                Dim validNow As Boolean
                Dim lsv As ZH

                ' CreateInstance needs a parameterless constructor on the runtime type; if it has
                ' none, the resulting MissingMethodException is shown through the Catch below.
                Dim tmp As AI = TryCast(Activator.CreateInstance(Me._validStateInfo.GetType()), AI)
                tmp.DJ = Me._validStateInfo.DJ
                tmp.LJ = Me._validStateInfo.LJ
                tmp.TF = Me._validStateInfo.TF
                tmp.AJ = Me._validStateInfo.AJ
                tmp.YK = Me._validStateInfo.YK
                tmp.KJ = Me._validStateInfo.KJ
                tmp.HJ = Me._validStateInfo.HJ
                'setting license
                lsv = tmp.QI(Me.txtLicenseKey.Text, String.Empty)
                ' ZH.C rejects the key outright, and the copy is discarded.
                If lsv = ZH.C Then
                    lblWarning.Text = EM.C(28974)
                    lblWarning.Visible = True
                    Exit Sub
                Else
                    If lsv = ZH.D Then
                        'we have updated control value
                        tmp.RF = WE.NormalizeLicKey(Me.txtLicenseKey.Text)
                    End If
                    validNow = CH.AF(tmp)
                    If tmp.TD = YH.Valid And validNow Then
                        ' MD runs on the old state object before the reference is switched to the
                        ' copy.
                        Me._validStateInfo.MD()
                        Me._validStateInfo = tmp
                        Me.SwitchTo(Me.pnlOfflineActivation)
                    End If
                    If tmp.TD <> YH.Valid Then
                        ' The message carries the TD name, plus the message of the exception HI
                        ' returns for it, if any.
                        Dim msg As String = EM.C(29132) + tmp.TD.ToString()
                        Dim exc As Exception = tmp.HI(tmp.TD)
                        If exc IsNot Nothing Then
                            msg = msg + EM.C(29157) & exc.Message
                        End If
                        Me.lblWarning.Text = EM.C(29192) + msg
                        lblWarning.Visible = True
                    Else
                        If Not validNow Then
                            ' TD is Valid but CH.AF refused the copy, so a separate message is
                            ' shown.
                            Me.lblWarning.Text = EM.C(29356)
                            Me.lblWarning.Visible = True
                        End If
                    End If
                End If

            End If

        Catch exc As Exception
            Me.lblWarning.Text = exc.GetType().ToString() & EM.C(29566) & exc.Message
            Me.lblWarning.Visible = True
        End Try

    End Sub

    Private Sub btnStartProgram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStartProgram.Click
        ' The designer gives this button DialogResult OK, and Dialog_Closing keeps OK as well.
        Me.Close()
    End Sub


#End Region


#Region "pnlOfflineActivation"


    Private Sub btnExitProgram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExitProgram.Click
        ' With the flag set, Closing leaves the result alone; Close on a modal form then yields
        ' Cancel, so ShowDialogEx returns False.
        Me._userWantsToStartProgram = True
        Me.Close()
    End Sub

    Private Sub btnLoadOnlineActivationFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOfflineActivation.Click
        SwitchTo(pnlBtnOfflineActivation)
    End Sub

#End Region

#Region "pnlBtnOfflineActivation"
    ''' <summary>
    ''' Every close without the flag counts as OK. ShowDialogEx then checks the licence state itself
    ''' instead of trusting the result.
    ''' </summary>
    Private Sub Dialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not _userWantsToStartProgram Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' In demo mode this acts as exit, with a Cancel result; otherwise it returns to key entry.
    ''' </summary>
    Private Sub btnBackEnterLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack_pnlOfflineActivation.Click
        If IsDemo() Then
            Me._userWantsToStartProgram = True
            Me.Close()
        Else
            SwitchTo(Me.pnlBtnEnterLicense)
        End If
    End Sub


    Private Sub btnCopyComputerID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopyComputerID.Click
        Dim dataObj As New DataObject(DataFormats.Text, Me.txtComputerID.Text)
        ' Passing True keeps the text on the clipboard after this process exits.
        Clipboard.SetDataObject(dataObj, True)
    End Sub
#End Region

    Private Sub btnBack_pnlEnterLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack_pnlEnterLicense.Click
        If IsDemo() Then
            Me._userWantsToStartProgram = True
            Me.Close()
        Else
            SwitchTo(Me.pnlLicenseExplanation)
        End If
    End Sub
#End Region
#Region "Methods"


    ''' <summary>
    ''' Checks whether array is empty 
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsArrayEmpty(ByVal text As Array) As Boolean
        ' Nothing and zero length both count as empty.
        Return (text Is Nothing OrElse (text.Length = 0))
    End Function

    ''' <summary>
    ''' Utility funcitons
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsArrayEmpty(ByVal text As String) As Boolean
        ' Only Nothing or zero length count as empty; a key of spaces passes to the licence check.
        Return (text Is Nothing OrElse (text.Length = 0))
    End Function

#Region "License explanation"

    ''' <summary>
    ''' Checks if this is the demo/eyval program
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsDemo() As Boolean
        ' True exactly when FG.A is not Nothing.
        Dim Lic As FG = FG.A
        Return Not (Lic Is Nothing)
    End Function

#End Region

    ''' <summary>
    ''' Does the value normalization
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function NormalizeLicKey(ByVal Value As String) As String
        ' Keeps only the characters found in _validationEntry, in their original order, so
        ' wrapping or separators outside the whitelist drop out. A Nothing value throws at
        ' Value.Length.
        Dim sb As New StringBuilder(Value.Length)
        For Each c As Char In Value
            If _validationEntry.IndexOf(c) <> -1 Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Launch failures throw to the caller; btnPurchase_Click swallows them.
    ''' </summary>
    Friend Shared Sub OpenUrl(ByVal URL As String)
        Dim sInfo As New ProcessStartInfo(URL, String.Empty)
        sInfo.UseShellExecute = True
        sInfo.Verb = EM.C(29573)
        sInfo.WindowStyle = ProcessWindowStyle.Maximized
        Dim p As Process = Process.Start(sInfo)
    End Sub

    Friend Function ShowDialogEx() As Boolean
        Dim LIcense As AI = Me._validStateInfo

        ' Skips the dialog and reports success under the same condition that hides pnlBtns, minus
        ' the RF check, but only for the XE.A start state.
        If Me.stateToUse = XE.A AndAlso Not LIcense.NJ() AndAlso (Not Me.openingFromSettings OrElse Not LIcense.LH) Then
            Return True
        End If
        Dim OldVersionMessageAllowed As Boolean = LIcense.UF()
        Dim dr As DialogResult = Me.ShowDialog()
        ' Success needs a result other than Cancel, OJ() False, and, when opened from settings
        ' with LH, the current time not past HH.
        If Not (Me.DialogResult = System.Windows.Forms.DialogResult.Cancel) AndAlso Not Me._validStateInfo.OJ() AndAlso (Not openingFromSettings OrElse Not Me._validStateInfo.LH OrElse (Date.Now <= Me._validStateInfo.HH)) Then
            ' RF differs only if btnUnlock_Click swapped in a new state; in that case YD copies it
            ' into the caller's object and AE runs.
            If Not LIcense.RF = Me._validStateInfo.RF Then
                LIcense.YD(Me._validStateInfo)
                Dim val As Boolean = LIcense.AE()
            End If
            Return True
        Else
            ' On failure MJ runs on the original state, unless OJ() is already True.
            If Not LIcense.OJ() Then
                LIcense.MJ()
            End If
        End If
        Return False
    End Function

#End Region
End Class
