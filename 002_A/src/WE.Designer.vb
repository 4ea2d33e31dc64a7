Partial Class WE
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer = Nothing
    Private pnlBtns As System.Windows.Forms.Panel
    Private WithEvents btnEnterLicense As System.Windows.Forms.Button
    Private WithEvents btnPurchase As System.Windows.Forms.Button
    Friend btnDemo As System.Windows.Forms.Button
    Private lblRemainingDayes As System.Windows.Forms.Label
    Private lblRemainingDayes2 As System.Windows.Forms.Label
    Private lblExplanationFootnote As System.Windows.Forms.Label
    Private lblLicenseExplanation As System.Windows.Forms.Label
    Private pnlLicenseExplanation As System.Windows.Forms.Panel
    Private pnlBtnEnterLicense As System.Windows.Forms.Panel
    Private WithEvents btnUnlock As System.Windows.Forms.Button
    Private WithEvents btnPasteFromClipboard As System.Windows.Forms.Button
    Private WithEvents btnLoadFromFile As System.Windows.Forms.Button
    Private txtLicenseKey As System.Windows.Forms.TextBox
    Private lblEnterLicenseKey As System.Windows.Forms.Label
    Private WithEvents btnBack_pnlEnterLicense As System.Windows.Forms.Button
    Private lblWarning As System.Windows.Forms.Label
    Private pnlOfflineActivation As System.Windows.Forms.Panel
    Private lblLicenseExplanation_Again As System.Windows.Forms.Label
    Private lblNewVersion As System.Windows.Forms.Label
    Friend WithEvents btnStartProgram As System.Windows.Forms.Button
    Private lblStart As System.Windows.Forms.Label
    Private WithEvents btnExitProgram As System.Windows.Forms.Button
    Private WithEvents btnOfflineActivation As System.Windows.Forms.Button
    Private pnlBtnOfflineActivation As System.Windows.Forms.Panel
    Private lblCopyAndSendThisID As System.Windows.Forms.Label
    Private WithEvents btnBack_pnlOfflineActivation As System.Windows.Forms.Button
    Private WithEvents btnCopyComputerID As System.Windows.Forms.Button
    Private txtComputerID As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    'Do not modify the following code using the code editor.
    Private Sub InitializeComponent()
        Me.pnlBtns = New System.Windows.Forms.Panel()
        Me.btnEnterLicense = New System.Windows.Forms.Button()
        Me.btnPurchase = New System.Windows.Forms.Button()
        Me.btnDemo = New System.Windows.Forms.Button()
        Me.lblRemainingDayes = New System.Windows.Forms.Label()
        Me.lblRemainingDayes2 = New System.Windows.Forms.Label()
        Me.lblExplanationFootnote = New System.Windows.Forms.Label()
        Me.lblLicenseExplanation = New System.Windows.Forms.Label()
        Me.pnlLicenseExplanation = New System.Windows.Forms.Panel()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.btnExitProgram = New System.Windows.Forms.Button()
        Me.pnlBtnEnterLicense = New System.Windows.Forms.Panel()
        Me.btnOfflineActivation = New System.Windows.Forms.Button()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.btnBack_pnlEnterLicense = New System.Windows.Forms.Button()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.btnPasteFromClipboard = New System.Windows.Forms.Button()
        Me.btnLoadFromFile = New System.Windows.Forms.Button()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.lblEnterLicenseKey = New System.Windows.Forms.Label()
        Me.pnlOfflineActivation = New System.Windows.Forms.Panel()
        Me.btnStartProgram = New System.Windows.Forms.Button()
        Me.lblLicenseExplanation_Again = New System.Windows.Forms.Label()
        Me.lblNewVersion = New System.Windows.Forms.Label()
        Me.pnlBtnOfflineActivation = New System.Windows.Forms.Panel()
        Me.btnBack_pnlOfflineActivation = New System.Windows.Forms.Button()
        Me.btnCopyComputerID = New System.Windows.Forms.Button()
        Me.txtComputerID = New System.Windows.Forms.TextBox()
        Me.lblCopyAndSendThisID = New System.Windows.Forms.Label()
        Me.pnlLicenseExplanation.SuspendLayout()
        Me.pnlBtnEnterLicense.SuspendLayout()
        Me.pnlOfflineActivation.SuspendLayout()
        Me.pnlBtnOfflineActivation.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBtns
        '
        Me.pnlBtns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBtns.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBtns.Location = New System.Drawing.Point(0, 0)
        Me.pnlBtns.Name = "pnlBtns"
        Me.pnlBtns.Size = New System.Drawing.Size(196, 466)
        Me.pnlBtns.TabIndex = 3
        '
        'btnEnterLicense
        '
        Me.btnEnterLicense.Location = New System.Drawing.Point(19, 178)
        Me.btnEnterLicense.Name = "btnEnterLicense"
        Me.btnEnterLicense.Size = New System.Drawing.Size(150, 29)
        Me.btnEnterLicense.TabIndex = 1
        Me.btnEnterLicense.Text = "Enter license"
        '
        'btnPurchase
        '
        Me.btnPurchase.Location = New System.Drawing.Point(19, 265)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(150, 29)
        Me.btnPurchase.TabIndex = 2
        Me.btnPurchase.Text = "Purchase"
        '
        'btnDemo
        '
        Me.btnDemo.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDemo.Location = New System.Drawing.Point(19, 99)
        Me.btnDemo.Name = "btnDemo"
        Me.btnDemo.Size = New System.Drawing.Size(150, 29)
        Me.btnDemo.TabIndex = 0
        Me.btnDemo.Text = "Start demo"
        '
        'lblRemainingDayes
        '
        Me.lblRemainingDayes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemainingDayes.Location = New System.Drawing.Point(15, 10)
        Me.lblRemainingDayes.Name = "lblRemainingDayes"
        Me.lblRemainingDayes.Size = New System.Drawing.Size(414, 36)
        Me.lblRemainingDayes.TabIndex = 2
        Me.lblRemainingDayes.Text = "lblRemainingDayes"
        '
        'lblRemainingDayes2
        '
        Me.lblRemainingDayes2.Location = New System.Drawing.Point(15, 133)
        Me.lblRemainingDayes2.Name = "lblRemainingDayes2"
        Me.lblRemainingDayes2.Size = New System.Drawing.Size(411, 39)
        Me.lblRemainingDayes2.TabIndex = 4
        Me.lblRemainingDayes2.Text = "Enter a valid license key. "
        Me.lblRemainingDayes2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblExplanationFootnote
        '
        Me.lblExplanationFootnote.Location = New System.Drawing.Point(15, 220)
        Me.lblExplanationFootnote.Name = "lblExplanationFootnote"
        Me.lblExplanationFootnote.Size = New System.Drawing.Size(411, 42)
        Me.lblExplanationFootnote.TabIndex = 4
        Me.lblExplanationFootnote.Text = "Enter a valid license key. "
        Me.lblExplanationFootnote.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblLicenseExplanation
        '
        Me.lblLicenseExplanation.Location = New System.Drawing.Point(15, 55)
        Me.lblLicenseExplanation.Name = "lblLicenseExplanation"
        Me.lblLicenseExplanation.Size = New System.Drawing.Size(414, 41)
        Me.lblLicenseExplanation.TabIndex = 4
        Me.lblLicenseExplanation.Text = "Enter a valid license key. "
        Me.lblLicenseExplanation.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlLicenseExplanation
        '
        Me.pnlLicenseExplanation.Controls.Add(Me.lblRemainingDayes)
        Me.pnlLicenseExplanation.Controls.Add(Me.lblLicenseExplanation)
        Me.pnlLicenseExplanation.Controls.Add(Me.btnEnterLicense)
        Me.pnlLicenseExplanation.Controls.Add(Me.lblStart)
        Me.pnlLicenseExplanation.Controls.Add(Me.lblExplanationFootnote)
        Me.pnlLicenseExplanation.Controls.Add(Me.btnExitProgram)
        Me.pnlLicenseExplanation.Controls.Add(Me.btnPurchase)
        Me.pnlLicenseExplanation.Controls.Add(Me.lblRemainingDayes2)
        Me.pnlLicenseExplanation.Controls.Add(Me.btnDemo)
        Me.pnlLicenseExplanation.Location = New System.Drawing.Point(230, 27)
        Me.pnlLicenseExplanation.Name = "pnlLicenseExplanation"
        Me.pnlLicenseExplanation.Size = New System.Drawing.Size(446, 390)
        Me.pnlLicenseExplanation.TabIndex = 5
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(15, 299)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(411, 42)
        Me.lblStart.TabIndex = 4
        Me.lblStart.Text = "Enter a valid license key. "
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnExitProgram
        '
        Me.btnExitProgram.Location = New System.Drawing.Point(19, 344)
        Me.btnExitProgram.Name = "btnExitProgram"
        Me.btnExitProgram.Size = New System.Drawing.Size(150, 29)
        Me.btnExitProgram.TabIndex = 3
        Me.btnExitProgram.Text = "Exit"
        '
        'pnlBtnEnterLicense
        '
        Me.pnlBtnEnterLicense.Controls.Add(Me.btnOfflineActivation)
        Me.pnlBtnEnterLicense.Controls.Add(Me.lblWarning)
        Me.pnlBtnEnterLicense.Controls.Add(Me.btnBack_pnlEnterLicense)
        Me.pnlBtnEnterLicense.Controls.Add(Me.btnUnlock)
        Me.pnlBtnEnterLicense.Controls.Add(Me.btnPasteFromClipboard)
        Me.pnlBtnEnterLicense.Controls.Add(Me.btnLoadFromFile)
        Me.pnlBtnEnterLicense.Controls.Add(Me.txtLicenseKey)
        Me.pnlBtnEnterLicense.Controls.Add(Me.lblEnterLicenseKey)
        Me.pnlBtnEnterLicense.Location = New System.Drawing.Point(203, 157)
        Me.pnlBtnEnterLicense.Name = "pnlBtnEnterLicense"
        Me.pnlBtnEnterLicense.Size = New System.Drawing.Size(446, 389)
        Me.pnlBtnEnterLicense.TabIndex = 7
        '
        'btnOfflineActivation
        '
        Me.btnOfflineActivation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOfflineActivation.Location = New System.Drawing.Point(273, 196)
        Me.btnOfflineActivation.Name = "btnOfflineActivation"
        Me.btnOfflineActivation.Size = New System.Drawing.Size(158, 30)
        Me.btnOfflineActivation.TabIndex = 13
        Me.btnOfflineActivation.Text = "Offline activation ..."
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(12, 229)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(423, 90)
        Me.lblWarning.TabIndex = 10
        Me.lblWarning.Text = "Error occured. Please check the license key."
        '
        'btnBack_pnlEnterLicense
        '
        Me.btnBack_pnlEnterLicense.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack_pnlEnterLicense.Location = New System.Drawing.Point(287, 350)
        Me.btnBack_pnlEnterLicense.Name = "btnBack_pnlEnterLicense"
        Me.btnBack_pnlEnterLicense.Size = New System.Drawing.Size(148, 27)
        Me.btnBack_pnlEnterLicense.TabIndex = 5
        Me.btnBack_pnlEnterLicense.Text = "Back"
        '
        'btnUnlock
        '
        Me.btnUnlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnlock.Location = New System.Drawing.Point(11, 197)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(149, 29)
        Me.btnUnlock.TabIndex = 3
        Me.btnUnlock.Text = "Unlock"
        '
        'btnPasteFromClipboard
        '
        Me.btnPasteFromClipboard.Location = New System.Drawing.Point(13, 40)
        Me.btnPasteFromClipboard.Name = "btnPasteFromClipboard"
        Me.btnPasteFromClipboard.Size = New System.Drawing.Size(156, 33)
        Me.btnPasteFromClipboard.TabIndex = 1
        Me.btnPasteFromClipboard.Text = "Paste from clipboard"
        '
        'btnLoadFromFile
        '
        Me.btnLoadFromFile.Location = New System.Drawing.Point(175, 40)
        Me.btnLoadFromFile.Name = "btnLoadFromFile"
        Me.btnLoadFromFile.Size = New System.Drawing.Size(132, 33)
        Me.btnLoadFromFile.TabIndex = 0
        Me.btnLoadFromFile.Text = "Load from file..."
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicenseKey.Location = New System.Drawing.Point(10, 79)
        Me.txtLicenseKey.Multiline = True
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(421, 112)
        Me.txtLicenseKey.TabIndex = 2
        '
        'lblEnterLicenseKey
        '
        Me.lblEnterLicenseKey.Location = New System.Drawing.Point(12, 8)
        Me.lblEnterLicenseKey.Name = "lblEnterLicenseKey"
        Me.lblEnterLicenseKey.Size = New System.Drawing.Size(429, 29)
        Me.lblEnterLicenseKey.TabIndex = 4
        Me.lblEnterLicenseKey.Text = "Enter your license key below. You can use the buttons below to load the license f" & _
            "rom a file or paste it from the clipboard."
        '
        'pnlOfflineActivation
        '
        Me.pnlOfflineActivation.Controls.Add(Me.btnStartProgram)
        Me.pnlOfflineActivation.Controls.Add(Me.lblLicenseExplanation_Again)
        Me.pnlOfflineActivation.Controls.Add(Me.lblNewVersion)
        Me.pnlOfflineActivation.Location = New System.Drawing.Point(214, 117)
        Me.pnlOfflineActivation.Name = "pnlOfflineActivation"
        Me.pnlOfflineActivation.Size = New System.Drawing.Size(464, 299)
        Me.pnlOfflineActivation.TabIndex = 8
        '
        'btnStartProgram
        '
        Me.btnStartProgram.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnStartProgram.Location = New System.Drawing.Point(22, 50)
        Me.btnStartProgram.Name = "btnStartProgram"
        Me.btnStartProgram.Size = New System.Drawing.Size(150, 29)
        Me.btnStartProgram.TabIndex = 5
        Me.btnStartProgram.Text = "Run QuavaTor"
        '
        'lblLicenseExplanation_Again
        '
        Me.lblLicenseExplanation_Again.Location = New System.Drawing.Point(19, 90)
        Me.lblLicenseExplanation_Again.Name = "lblLicenseExplanation_Again"
        Me.lblLicenseExplanation_Again.Size = New System.Drawing.Size(409, 190)
        Me.lblLicenseExplanation_Again.TabIndex = 4
        Me.lblLicenseExplanation_Again.Text = "with automatic information update"
        '
        'lblNewVersion
        '
        Me.lblNewVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVersion.Location = New System.Drawing.Point(19, 11)
        Me.lblNewVersion.Name = "lblNewVersion"
        Me.lblNewVersion.Size = New System.Drawing.Size(411, 36)
        Me.lblNewVersion.TabIndex = 3
        Me.lblNewVersion.Text = "lblRemainingDayes"
        Me.lblNewVersion.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlBtnOfflineActivation
        '
        Me.pnlBtnOfflineActivation.Controls.Add(Me.btnBack_pnlOfflineActivation)
        Me.pnlBtnOfflineActivation.Controls.Add(Me.btnCopyComputerID)
        Me.pnlBtnOfflineActivation.Controls.Add(Me.txtComputerID)
        Me.pnlBtnOfflineActivation.Controls.Add(Me.lblCopyAndSendThisID)
        Me.pnlBtnOfflineActivation.Location = New System.Drawing.Point(295, 10)
        Me.pnlBtnOfflineActivation.Name = "pnlBtnOfflineActivation"
        Me.pnlBtnOfflineActivation.Size = New System.Drawing.Size(448, 379)
        Me.pnlBtnOfflineActivation.TabIndex = 9
        '
        'btnBack_pnlOfflineActivation
        '
        Me.btnBack_pnlOfflineActivation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack_pnlOfflineActivation.Location = New System.Drawing.Point(289, 341)
        Me.btnBack_pnlOfflineActivation.Name = "btnBack_pnlOfflineActivation"
        Me.btnBack_pnlOfflineActivation.Size = New System.Drawing.Size(148, 27)
        Me.btnBack_pnlOfflineActivation.TabIndex = 6
        Me.btnBack_pnlOfflineActivation.Text = "Back"
        '
        'btnCopyComputerID
        '
        Me.btnCopyComputerID.Location = New System.Drawing.Point(8, 97)
        Me.btnCopyComputerID.Name = "btnCopyComputerID"
        Me.btnCopyComputerID.Size = New System.Drawing.Size(160, 28)
        Me.btnCopyComputerID.TabIndex = 2
        Me.btnCopyComputerID.Text = "Copy to Clipboard"
        '
        'txtComputerID
        '
        Me.txtComputerID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComputerID.Location = New System.Drawing.Point(7, 73)
        Me.txtComputerID.Name = "txtComputerID"
        Me.txtComputerID.ReadOnly = True
        Me.txtComputerID.Size = New System.Drawing.Size(428, 21)
        Me.txtComputerID.TabIndex = 1
        '
        'lblCopyAndSendThisID
        '
        Me.lblCopyAndSendThisID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCopyAndSendThisID.Location = New System.Drawing.Point(6, 15)
        Me.lblCopyAndSendThisID.Name = "lblCopyAndSendThisID"
        Me.lblCopyAndSendThisID.Size = New System.Drawing.Size(431, 51)
        Me.lblCopyAndSendThisID.TabIndex = 0
        Me.lblCopyAndSendThisID.Text = "To activate your license, copy the following text and paste it into an e-mail to " & _
            "our support. "
        '
        'License_Purchase_dlg
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(834, 466)
        Me.Controls.Add(Me.pnlBtnOfflineActivation)
        Me.Controls.Add(Me.pnlLicenseExplanation)
        Me.Controls.Add(Me.pnlBtnEnterLicense)
        Me.Controls.Add(Me.pnlOfflineActivation)
        Me.Controls.Add(Me.pnlBtns)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "License_Purchase_dlg"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "QuavaTor License Manager"
        Me.TopMost = True
        Me.pnlLicenseExplanation.ResumeLayout(False)
        Me.pnlBtnEnterLicense.ResumeLayout(False)
        Me.pnlBtnEnterLicense.PerformLayout()
        Me.pnlOfflineActivation.ResumeLayout(False)
        Me.pnlBtnOfflineActivation.ResumeLayout(False)
        Me.pnlBtnOfflineActivation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
