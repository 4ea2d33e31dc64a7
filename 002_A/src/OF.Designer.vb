Option Strict On
Option Explicit On

Partial Class [OF]
    Inherits MF

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            '-------------------------------------------------------
            ' Dispose of all Controls created when wnd was created
            '-------------------------------------------------------
            DestroyControls()

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Ctrl Decl"
    Friend WithEvents myCtrlSelectCurrent As System.Windows.Forms.ComboBox
    Friend WithEvents myCtrlBtnDelete As System.Windows.Forms.Button
    Friend WithEvents myCtrlBtnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents myCtrlBtnMoveUp As System.Windows.Forms.Button
    Friend WithEvents myCtrlBtnMoveDown As System.Windows.Forms.Button
    Friend WithEvents myCtrlPagesList As System.Windows.Forms.ListView
    Friend WithEvents myAreaPageComment As System.Windows.Forms.Panel
    Friend WithEvents myCtrlPageCommentText As System.Windows.Forms.TextBox
    Friend WithEvents myCtrlPageCommentTitle As System.Windows.Forms.Label
    Friend WithEvents myAreaAddBtn As System.Windows.Forms.Panel
    Friend WithEvents myCtrlAddLbl As System.Windows.Forms.Label
    Friend WithEvents myCtrlAddBtn As System.Windows.Forms.Button
    Friend WithEvents myCtrlOpenInfo As System.Windows.Forms.Button
    Friend WithEvents myCtrlOpenCreate As System.Windows.Forms.Button

#End Region

#Region "Ctrl Def"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.myCtrlSelectCurrent = New System.Windows.Forms.ComboBox
        Me.myCtrlOpenInfo = New System.Windows.Forms.Button
        Me.myCtrlBtnDelete = New System.Windows.Forms.Button
        Me.myCtrlBtnDeleteAll = New System.Windows.Forms.Button
        Me.myCtrlBtnMoveUp = New System.Windows.Forms.Button
        Me.myCtrlBtnMoveDown = New System.Windows.Forms.Button
        Me.myCtrlPagesList = New System.Windows.Forms.ListView
        Me.myAreaPageComment = New System.Windows.Forms.Panel
        Me.myCtrlPageCommentText = New System.Windows.Forms.TextBox
        Me.myCtrlPageCommentTitle = New System.Windows.Forms.Label
        Me.myAreaAddBtn = New System.Windows.Forms.Panel
        Me.myCtrlAddBtn = New System.Windows.Forms.Button
        Me.myCtrlAddLbl = New System.Windows.Forms.Label
        Me.myCtrlOpenCreate = New System.Windows.Forms.Button

        Me.SD.SuspendLayout()
        Me.myAreaPageComment.SuspendLayout()
        Me.myAreaAddBtn.SuspendLayout()
        '
        'mainArea
        '
        Me.SD.Controls.Add(Me.myCtrlOpenCreate)
        Me.SD.Controls.Add(Me.myAreaAddBtn)
        Me.SD.Controls.Add(Me.myAreaPageComment)
        Me.SD.Controls.Add(Me.myCtrlPagesList)
        Me.SD.Controls.Add(Me.myCtrlBtnMoveDown)
        Me.SD.Controls.Add(Me.myCtrlBtnMoveUp)
        Me.SD.Controls.Add(Me.myCtrlBtnDeleteAll)
        Me.SD.Controls.Add(Me.myCtrlBtnDelete)
        Me.SD.Controls.Add(Me.myCtrlOpenInfo)
        Me.SD.Controls.Add(Me.myCtrlSelectCurrent)
        Me.SD.Name = "mainArea"
        Me.SD.Size = New System.Drawing.Size(300, 300)
        '
        'myCtrlSelectCurrent
        '
        Me.myCtrlSelectCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlSelectCurrent.Location = New System.Drawing.Point(8, 60)
        Me.myCtrlSelectCurrent.Name = "myCtrlSelectCurrent"
        Me.myCtrlSelectCurrent.Size = New System.Drawing.Size(236, 21)
        Me.myCtrlSelectCurrent.TabIndex = 1
        Me.myCtrlSelectCurrent.Text = ""
        '
        'myCtrlOpenInfo
        '
        Me.myCtrlOpenInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlOpenInfo.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlOpenInfo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myCtrlOpenInfo.Location = New System.Drawing.Point(244, 60)
        Me.myCtrlOpenInfo.Name = "myCtrlOpenInfo"
        Me.myCtrlOpenInfo.Size = New System.Drawing.Size(16, 23)
        Me.myCtrlOpenInfo.TabIndex = 2
        Me.myCtrlOpenInfo.Text = ""
        '
        'myCtrlBtnDelete
        '
        Me.myCtrlBtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnDelete.Font = New System.Drawing.Font("Arial", 7.1!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlBtnDelete.Location = New System.Drawing.Point(13, 164)
        Me.myCtrlBtnDelete.Name = "myCtrlBtnDelete"
        Me.myCtrlBtnDelete.Size = New System.Drawing.Size(64, 23)
        Me.myCtrlBtnDelete.TabIndex = 5
        Me.myCtrlBtnDelete.Text = ""
        '
        'myCtrlBtnDeleteAll
        '
        Me.myCtrlBtnDeleteAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnDeleteAll.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnDeleteAll.Font = New System.Drawing.Font("Arial", 7.1!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlBtnDeleteAll.Location = New System.Drawing.Point(84, 164)
        Me.myCtrlBtnDeleteAll.Name = "myCtrlBtnDeleteAll"
        Me.myCtrlBtnDeleteAll.Size = New System.Drawing.Size(64, 23)
        Me.myCtrlBtnDeleteAll.TabIndex = 6
        Me.myCtrlBtnDeleteAll.Text = ""
        '
        'myCtrlBtnMoveUp
        '
        Me.myCtrlBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnMoveUp.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnMoveUp.Font = New System.Drawing.Font("Arial", 7.1!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlBtnMoveUp.Location = New System.Drawing.Point(151, 164)
        Me.myCtrlBtnMoveUp.Name = "myCtrlBtnMoveUp"
        Me.myCtrlBtnMoveUp.Size = New System.Drawing.Size(64, 23)
        Me.myCtrlBtnMoveUp.TabIndex = 7
        Me.myCtrlBtnMoveUp.Text = ""
        '
        'myCtrlBtnMoveDown
        '
        Me.myCtrlBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlBtnMoveDown.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlBtnMoveDown.Font = New System.Drawing.Font("Arial", 7.1!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlBtnMoveDown.Location = New System.Drawing.Point(222, 164)
        Me.myCtrlBtnMoveDown.Name = "myCtrlBtnMoveDown"
        Me.myCtrlBtnMoveDown.Size = New System.Drawing.Size(64, 23)
        Me.myCtrlBtnMoveDown.TabIndex = 8
        Me.myCtrlBtnMoveDown.Text = ""
        '
        'myCtrlPagesList
        '
        Me.myCtrlPagesList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlPagesList.Location = New System.Drawing.Point(8, 88)
        Me.myCtrlPagesList.Name = "myCtrlPagesList"
        Me.myCtrlPagesList.Size = New System.Drawing.Size(284, 68)
        Me.myCtrlPagesList.TabIndex = 11
        '
        'myAreaPageComment
        '
        Me.myAreaPageComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myAreaPageComment.Controls.Add(Me.myCtrlPageCommentText)
        Me.myAreaPageComment.Controls.Add(Me.myCtrlPageCommentTitle)
        Me.myAreaPageComment.Location = New System.Drawing.Point(14, 196)
        Me.myAreaPageComment.Name = "myAreaPageComment"
        Me.myAreaPageComment.Size = New System.Drawing.Size(270, 100)
        Me.myAreaPageComment.TabIndex = 13
        '
        'myCtrlPageCommentText
        '
        Me.myCtrlPageCommentText.BackColor = System.Drawing.Color.White
        Me.myCtrlPageCommentText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlPageCommentText.Location = New System.Drawing.Point(0, 23)
        Me.myCtrlPageCommentText.Multiline = True
        Me.myCtrlPageCommentText.Name = "myCtrlPageCommentText"
        Me.myCtrlPageCommentText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.myCtrlPageCommentText.Size = New System.Drawing.Size(270, 77)
        Me.myCtrlPageCommentText.TabIndex = 11
        Me.myCtrlPageCommentText.Text = ""
        '
        'myCtrlPageCommentTitle
        '
        Me.myCtrlPageCommentTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.myCtrlPageCommentTitle.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlPageCommentTitle.ForeColor = System.Drawing.Color.Black
        Me.myCtrlPageCommentTitle.Location = New System.Drawing.Point(0, 0)
        Me.myCtrlPageCommentTitle.Name = "myCtrlPageCommentTitle"
        Me.myCtrlPageCommentTitle.Size = New System.Drawing.Size(270, 23)
        Me.myCtrlPageCommentTitle.TabIndex = 2
        Me.myCtrlPageCommentTitle.Text = ""
        Me.myCtrlPageCommentTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myAreaAddBtn
        '
        Me.myAreaAddBtn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myAreaAddBtn.BackColor = System.Drawing.Color.White
        Me.myAreaAddBtn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.myAreaAddBtn.Controls.Add(Me.myCtrlAddBtn)
        Me.myAreaAddBtn.Controls.Add(Me.myCtrlAddLbl)
        Me.myAreaAddBtn.Location = New System.Drawing.Point(14, 8)
        Me.myAreaAddBtn.Name = "myAreaAddBtn"
        Me.myAreaAddBtn.Size = New System.Drawing.Size(270, 46)
        Me.myAreaAddBtn.TabIndex = 14
        '
        'myCtrlAddBtn
        '
        Me.myCtrlAddBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlAddBtn.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlAddBtn.Location = New System.Drawing.Point(220, 11)
        Me.myCtrlAddBtn.Name = "myCtrlAddBtn"
        Me.myCtrlAddBtn.Size = New System.Drawing.Size(40, 23)
        Me.myCtrlAddBtn.TabIndex = 3
        Me.myCtrlAddBtn.Text = ""
        '
        'myCtrlAddLbl
        '
        Me.myCtrlAddLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlAddLbl.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlAddLbl.ForeColor = System.Drawing.Color.Red
        Me.myCtrlAddLbl.Location = New System.Drawing.Point(8, 11)
        Me.myCtrlAddLbl.Name = "myCtrlAddLbl"
        Me.myCtrlAddLbl.Size = New System.Drawing.Size(218, 23)
        Me.myCtrlAddLbl.TabIndex = 2
        Me.myCtrlAddLbl.Text = ""
        Me.myCtrlAddLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlOpenCreate
        '
        Me.myCtrlOpenCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCtrlOpenCreate.BackColor = System.Drawing.SystemColors.Control
        Me.myCtrlOpenCreate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.myCtrlOpenCreate.Location = New System.Drawing.Point(268, 60)
        Me.myCtrlOpenCreate.Name = "myCtrlOpenCreate"
        Me.myCtrlOpenCreate.Size = New System.Drawing.Size(16, 23)
        Me.myCtrlOpenCreate.TabIndex = 15
        Me.myCtrlOpenCreate.Text = ""
        '
        'PageCommentsV2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 390)
        Me.MinimumSize = New System.Drawing.Size(320, 330)
        Me.Name = "PageCommentsV2"
        Me.Text = "PageCommentsV2"
        Me.SD.ResumeLayout(False)
        Me.myAreaPageComment.ResumeLayout(False)
        Me.myAreaAddBtn.ResumeLayout(False)
    End Sub
#End Region

End Class
