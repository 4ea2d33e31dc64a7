Partial Class TE
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.myBtnClose = New System.Windows.Forms.Button
        Me.myCtrlPanelsInfo = New System.Windows.Forms.GroupBox
        Me.myCtrlPanels = New System.Windows.Forms.ComboBox
        Me.myCtrlMediaInfo = New System.Windows.Forms.GroupBox
        Me.mcCtrlMediaInPanel = New System.Windows.Forms.ComboBox
        Me.myCtrlTabMedium = New System.Windows.Forms.TabControl
        Me.myCtrlTabM_Mol = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_Mol_File = New ControlStringPosition
        Me.myCtrlTabM_Mol_Pos = New S
        Me.myCtrlTabM_Flash = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_Flash_File = New ControlStringPosition
        Me.myCtrlTabM_Flash_Pos = New S
        Me.myCtrlTabM_Flash_Loop = New System.Windows.Forms.CheckBox
        Me.myCtrlTabM_Pic = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_Pic_File = New ControlStringPosition
        Me.myCtrlTabM_Pic_Align = New FindOrientation
        Me.myCtrlTabM_Pic_Pos = New S
        Me.myCtrlTabM_Browser = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_2D3D = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_2D3D_Pos = New S
        Me.myCtrlTabM_2D3D_Tab = New System.Windows.Forms.TabControl
        Me.myCtrlTabM_2D3D_Tab2D = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_2D3D_2D_File = New ControlStringPosition
        Me.myCtrlTabM_2D3D_Tab3D = New System.Windows.Forms.TabPage
        Me.myCtrlTabM_2D3D_3D_File = New ControlStringPosition
        Me.myCtrlTabM_Movie = New System.Windows.Forms.TabPage
        Me.myCtrlEditText = New UControlQueryToolComment
        Me.myCtrlEditTitle = New ControlString
        Me.myCtrlButtonsInfo = New System.Windows.Forms.GroupBox
        Me.mcCtrlButtonsInPanel = New System.Windows.Forms.ComboBox
        Me.myCtrlTabButton = New System.Windows.Forms.TabControl
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.McCtrlEditTitle2 = New ControlString
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.McCtrlEditTitle3 = New ControlString
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.McCtrlEditTitle4 = New ControlString
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.myCtrlId = New System.Windows.Forms.Label
        Me.myCtrlEditComments = New ControlStringComments
        Me.myCtrlXmlInfo = New System.Windows.Forms.GroupBox
        Me.myCtrlXmlFileName = New System.Windows.Forms.TextBox
        Me.btnXmlLoadFromFile = New System.Windows.Forms.Button
        Me.btnXmlSaveToFile = New System.Windows.Forms.Button
        Me.myCtrlPanelsInfo.SuspendLayout()
        Me.myCtrlMediaInfo.SuspendLayout()
        Me.myCtrlTabMedium.SuspendLayout()
        Me.myCtrlTabM_Mol.SuspendLayout()
        Me.myCtrlTabM_Flash.SuspendLayout()
        Me.myCtrlTabM_Pic.SuspendLayout()
        Me.myCtrlTabM_2D3D.SuspendLayout()
        Me.myCtrlTabM_2D3D_Tab.SuspendLayout()
        Me.myCtrlTabM_2D3D_Tab2D.SuspendLayout()
        Me.myCtrlTabM_2D3D_Tab3D.SuspendLayout()
        Me.myCtrlButtonsInfo.SuspendLayout()
        Me.myCtrlTabButton.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.myCtrlXmlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'myBtnClose
        '
        Me.myBtnClose.BackColor = System.Drawing.Color.Gainsboro
        Me.myBtnClose.Location = New System.Drawing.Point(656, 8)
        Me.myBtnClose.Name = "myBtnClose"
        Me.myBtnClose.TabIndex = 0
        Me.myBtnClose.Text = "&Ok"
        '
        'myCtrlPanelsInfo
        '
        Me.myCtrlPanelsInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlPanelsInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlPanels})
        Me.myCtrlPanelsInfo.Location = New System.Drawing.Point(8, 200)
        Me.myCtrlPanelsInfo.Name = "myCtrlPanelsInfo"
        Me.myCtrlPanelsInfo.Size = New System.Drawing.Size(184, 48)
        Me.myCtrlPanelsInfo.TabIndex = 3
        Me.myCtrlPanelsInfo.TabStop = False
        Me.myCtrlPanelsInfo.Text = "Buttonreihe"
        '
        'myCtrlPanels
        '
        Me.myCtrlPanels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.myCtrlPanels.Location = New System.Drawing.Point(8, 16)
        Me.myCtrlPanels.Name = "myCtrlPanels"
        Me.myCtrlPanels.Size = New System.Drawing.Size(160, 21)
        Me.myCtrlPanels.TabIndex = 0
        '
        'myCtrlMediaInfo
        '
        Me.myCtrlMediaInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlMediaInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.mcCtrlMediaInPanel, Me.myCtrlTabMedium})
        Me.myCtrlMediaInfo.Location = New System.Drawing.Point(376, 248)
        Me.myCtrlMediaInfo.Name = "myCtrlMediaInfo"
        Me.myCtrlMediaInfo.Size = New System.Drawing.Size(360, 264)
        Me.myCtrlMediaInfo.TabIndex = 4
        Me.myCtrlMediaInfo.TabStop = False
        Me.myCtrlMediaInfo.Text = "Medien im Buttons"
        '
        'mcCtrlMediaInPanel
        '
        Me.mcCtrlMediaInPanel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mcCtrlMediaInPanel.Location = New System.Drawing.Point(8, 24)
        Me.mcCtrlMediaInPanel.Name = "mcCtrlMediaInPanel"
        Me.mcCtrlMediaInPanel.Size = New System.Drawing.Size(160, 21)
        Me.mcCtrlMediaInPanel.TabIndex = 4
        '
        'myCtrlTabMedium
        '
        Me.myCtrlTabMedium.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.myCtrlTabMedium.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_Mol, Me.myCtrlTabM_Flash, Me.myCtrlTabM_Pic, Me.myCtrlTabM_Browser, Me.myCtrlTabM_2D3D, Me.myCtrlTabM_Movie})
        Me.myCtrlTabMedium.Location = New System.Drawing.Point(8, 56)
        Me.myCtrlTabMedium.Multiline = True
        Me.myCtrlTabMedium.Name = "myCtrlTabMedium"
        Me.myCtrlTabMedium.SelectedIndex = 0
        Me.myCtrlTabMedium.Size = New System.Drawing.Size(340, 200)
        Me.myCtrlTabMedium.TabIndex = 0
        '
        'myCtrlTabM_Mol
        '
        Me.myCtrlTabM_Mol.AutoScroll = True
        Me.myCtrlTabM_Mol.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.myCtrlTabM_Mol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_Mol.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_Mol_File, Me.myCtrlTabM_Mol_Pos})
        Me.myCtrlTabM_Mol.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_Mol.Name = "myCtrlTabM_Mol"
        Me.myCtrlTabM_Mol.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_Mol.TabIndex = 0
        Me.myCtrlTabM_Mol.Text = "Molecule"
        '
        'myCtrlTabM_Mol_File
        '
        Me.myCtrlTabM_Mol_File.Location = New System.Drawing.Point(8, 16)
        Me.myCtrlTabM_Mol_File.StrFileName = "File"
        Me.myCtrlTabM_Mol_File.Name = "myCtrlTabM_Mol_File"
        Me.myCtrlTabM_Mol_File.Size = New System.Drawing.Size(250, 45)
        Me.myCtrlTabM_Mol_File.TabIndex = 6
        '
        'myCtrlTabM_Mol_Pos
        '
        Me.myCtrlTabM_Mol_Pos.AutoScroll = True
        Me.myCtrlTabM_Mol_Pos.Location = New System.Drawing.Point(8, 72)
        Me.myCtrlTabM_Mol_Pos.BD = 10
        Me.myCtrlTabM_Mol_Pos.AD = 10
        Me.myCtrlTabM_Mol_Pos.YC = 0
        Me.myCtrlTabM_Mol_Pos.ZC = 0
        Me.myCtrlTabM_Mol_Pos.Name = "myCtrlTabM_Mol_Pos"
        Me.myCtrlTabM_Mol_Pos.Size = New System.Drawing.Size(230, 270)
        Me.myCtrlTabM_Mol_Pos.TabIndex = 5
        '
        'myCtrlTabM_Flash
        '
        Me.myCtrlTabM_Flash.AutoScroll = True
        Me.myCtrlTabM_Flash.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_Flash.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_Flash_File, Me.myCtrlTabM_Flash_Pos, Me.myCtrlTabM_Flash_Loop})
        Me.myCtrlTabM_Flash.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_Flash.Name = "myCtrlTabM_Flash"
        Me.myCtrlTabM_Flash.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_Flash.TabIndex = 1
        Me.myCtrlTabM_Flash.Text = "Flash"
        '
        'myCtrlTabM_Flash_File
        '
        Me.myCtrlTabM_Flash_File.Location = New System.Drawing.Point(8, 24)
        Me.myCtrlTabM_Flash_File.StrFileName = "File"
        Me.myCtrlTabM_Flash_File.Name = "myCtrlTabM_Flash_File"
        Me.myCtrlTabM_Flash_File.Size = New System.Drawing.Size(250, 40)
        Me.myCtrlTabM_Flash_File.TabIndex = 8
        '
        'myCtrlTabM_Flash_Pos
        '
        Me.myCtrlTabM_Flash_Pos.AutoScroll = True
        Me.myCtrlTabM_Flash_Pos.Location = New System.Drawing.Point(8, 112)
        Me.myCtrlTabM_Flash_Pos.BD = 0
        Me.myCtrlTabM_Flash_Pos.AD = 0
        Me.myCtrlTabM_Flash_Pos.YC = 0
        Me.myCtrlTabM_Flash_Pos.ZC = 0
        Me.myCtrlTabM_Flash_Pos.Name = "myCtrlTabM_Flash_Pos"
        Me.myCtrlTabM_Flash_Pos.Size = New System.Drawing.Size(230, 270)
        Me.myCtrlTabM_Flash_Pos.TabIndex = 7
        '
        'myCtrlTabM_Flash_Loop
        '
        Me.myCtrlTabM_Flash_Loop.Location = New System.Drawing.Point(16, 72)
        Me.myCtrlTabM_Flash_Loop.Name = "myCtrlTabM_Flash_Loop"
        Me.myCtrlTabM_Flash_Loop.Size = New System.Drawing.Size(96, 32)
        Me.myCtrlTabM_Flash_Loop.TabIndex = 6
        Me.myCtrlTabM_Flash_Loop.Text = "Loop"
        '
        'myCtrlTabM_Pic
        '
        Me.myCtrlTabM_Pic.AutoScroll = True
        Me.myCtrlTabM_Pic.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.myCtrlTabM_Pic.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_Pic.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_Pic_File, Me.myCtrlTabM_Pic_Align, Me.myCtrlTabM_Pic_Pos})
        Me.myCtrlTabM_Pic.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_Pic.Name = "myCtrlTabM_Pic"
        Me.myCtrlTabM_Pic.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_Pic.TabIndex = 2
        Me.myCtrlTabM_Pic.Text = "Pic"
        '
        'myCtrlTabM_Pic_File
        '
        Me.myCtrlTabM_Pic_File.Location = New System.Drawing.Point(8, 16)
        Me.myCtrlTabM_Pic_File.StrFileName = "File"
        Me.myCtrlTabM_Pic_File.Name = "myCtrlTabM_Pic_File"
        Me.myCtrlTabM_Pic_File.Size = New System.Drawing.Size(250, 40)
        Me.myCtrlTabM_Pic_File.TabIndex = 8
        '
        'myCtrlTabM_Pic_Align
        '
        Me.myCtrlTabM_Pic_Align.Location = New System.Drawing.Point(8, 344)
        Me.myCtrlTabM_Pic_Align.Name = "myCtrlTabM_Pic_Align"
        Me.myCtrlTabM_Pic_Align.Size = New System.Drawing.Size(140, 104)
        Me.myCtrlTabM_Pic_Align.TabIndex = 6
        '
        'myCtrlTabM_Pic_Pos
        '
        Me.myCtrlTabM_Pic_Pos.AutoScroll = True
        Me.myCtrlTabM_Pic_Pos.Location = New System.Drawing.Point(8, 64)
        Me.myCtrlTabM_Pic_Pos.BD = 0
        Me.myCtrlTabM_Pic_Pos.AD = 0
        Me.myCtrlTabM_Pic_Pos.YC = 0
        Me.myCtrlTabM_Pic_Pos.ZC = 0
        Me.myCtrlTabM_Pic_Pos.Name = "myCtrlTabM_Pic_Pos"
        Me.myCtrlTabM_Pic_Pos.Size = New System.Drawing.Size(230, 270)
        Me.myCtrlTabM_Pic_Pos.TabIndex = 7
        '
        'myCtrlTabM_Browser
        '
        Me.myCtrlTabM_Browser.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_Browser.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_Browser.Name = "myCtrlTabM_Browser"
        Me.myCtrlTabM_Browser.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_Browser.TabIndex = 4
        Me.myCtrlTabM_Browser.Text = "Browser"
        '
        'myCtrlTabM_2D3D
        '
        Me.myCtrlTabM_2D3D.AutoScroll = True
        Me.myCtrlTabM_2D3D.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.myCtrlTabM_2D3D.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_2D3D.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_2D3D_Pos, Me.myCtrlTabM_2D3D_Tab})
        Me.myCtrlTabM_2D3D.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_2D3D.Name = "myCtrlTabM_2D3D"
        Me.myCtrlTabM_2D3D.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_2D3D.TabIndex = 3
        Me.myCtrlTabM_2D3D.Text = "2D/3D"
        '
        'myCtrlTabM_2D3D_Pos
        '
        Me.myCtrlTabM_2D3D_Pos.AutoScroll = True
        Me.myCtrlTabM_2D3D_Pos.Location = New System.Drawing.Point(16, 80)
        Me.myCtrlTabM_2D3D_Pos.BD = 0
        Me.myCtrlTabM_2D3D_Pos.AD = 0
        Me.myCtrlTabM_2D3D_Pos.YC = 0
        Me.myCtrlTabM_2D3D_Pos.ZC = 0
        Me.myCtrlTabM_2D3D_Pos.Name = "myCtrlTabM_2D3D_Pos"
        Me.myCtrlTabM_2D3D_Pos.Size = New System.Drawing.Size(230, 270)
        Me.myCtrlTabM_2D3D_Pos.TabIndex = 6
        '
        'myCtrlTabM_2D3D_Tab
        '
        Me.myCtrlTabM_2D3D_Tab.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.myCtrlTabM_2D3D_Tab.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_2D3D_Tab2D, Me.myCtrlTabM_2D3D_Tab3D})
        Me.myCtrlTabM_2D3D_Tab.Location = New System.Drawing.Point(8, 8)
        Me.myCtrlTabM_2D3D_Tab.Name = "myCtrlTabM_2D3D_Tab"
        Me.myCtrlTabM_2D3D_Tab.SelectedIndex = 0
        Me.myCtrlTabM_2D3D_Tab.Size = New System.Drawing.Size(248, 72)
        Me.myCtrlTabM_2D3D_Tab.TabIndex = 5
        '
        'myCtrlTabM_2D3D_Tab2D
        '
        Me.myCtrlTabM_2D3D_Tab2D.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_2D3D_2D_File})
        Me.myCtrlTabM_2D3D_Tab2D.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_2D3D_Tab2D.Name = "myCtrlTabM_2D3D_Tab2D"
        Me.myCtrlTabM_2D3D_Tab2D.Size = New System.Drawing.Size(240, 43)
        Me.myCtrlTabM_2D3D_Tab2D.TabIndex = 0
        Me.myCtrlTabM_2D3D_Tab2D.Text = "2D Media"
        '
        'myCtrlTabM_2D3D_2D_File
        '
        Me.myCtrlTabM_2D3D_2D_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlTabM_2D3D_2D_File.StrFileName = "File"
        Me.myCtrlTabM_2D3D_2D_File.Name = "myCtrlTabM_2D3D_2D_File"
        Me.myCtrlTabM_2D3D_2D_File.Size = New System.Drawing.Size(240, 43)
        Me.myCtrlTabM_2D3D_2D_File.TabIndex = 0
        '
        'myCtrlTabM_2D3D_Tab3D
        '
        Me.myCtrlTabM_2D3D_Tab3D.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlTabM_2D3D_3D_File})
        Me.myCtrlTabM_2D3D_Tab3D.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_2D3D_Tab3D.Name = "myCtrlTabM_2D3D_Tab3D"
        Me.myCtrlTabM_2D3D_Tab3D.Size = New System.Drawing.Size(240, 43)
        Me.myCtrlTabM_2D3D_Tab3D.TabIndex = 1
        Me.myCtrlTabM_2D3D_Tab3D.Text = "3D Media"
        '
        'myCtrlTabM_2D3D_3D_File
        '
        Me.myCtrlTabM_2D3D_3D_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myCtrlTabM_2D3D_3D_File.StrFileName = "File"
        Me.myCtrlTabM_2D3D_3D_File.Name = "myCtrlTabM_2D3D_3D_File"
        Me.myCtrlTabM_2D3D_3D_File.Size = New System.Drawing.Size(240, 43)
        Me.myCtrlTabM_2D3D_3D_File.TabIndex = 1
        '
        'myCtrlTabM_Movie
        '
        Me.myCtrlTabM_Movie.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlTabM_Movie.Location = New System.Drawing.Point(4, 25)
        Me.myCtrlTabM_Movie.Name = "myCtrlTabM_Movie"
        Me.myCtrlTabM_Movie.Size = New System.Drawing.Size(332, 171)
        Me.myCtrlTabM_Movie.TabIndex = 5
        Me.myCtrlTabM_Movie.Text = "Movie"
        '
        'myCtrlEditText
        '
        Me.myCtrlEditText.AutoScroll = True
        Me.myCtrlEditText.Location = New System.Drawing.Point(8, 136)
        Me.myCtrlEditText.CommentOfTextNode = Nothing
        Me.myCtrlEditText.Name = "myCtrlEditText"
        Me.myCtrlEditText.Size = New System.Drawing.Size(728, 64)
        Me.myCtrlEditText.TabIndex = 5
        '
        'myCtrlEditTitle
        '
        Me.myCtrlEditTitle.Location = New System.Drawing.Point(8, 40)
        Me.myCtrlEditTitle.Title = Nothing
        Me.myCtrlEditTitle.Name = "myCtrlEditTitle"
        Me.myCtrlEditTitle.Size = New System.Drawing.Size(728, 40)
        Me.myCtrlEditTitle.TabIndex = 6
        '
        'myCtrlButtonsInfo
        '
        Me.myCtrlButtonsInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlButtonsInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.mcCtrlButtonsInPanel, Me.myCtrlTabButton})
        Me.myCtrlButtonsInfo.Location = New System.Drawing.Point(8, 248)
        Me.myCtrlButtonsInfo.Name = "myCtrlButtonsInfo"
        Me.myCtrlButtonsInfo.Size = New System.Drawing.Size(360, 264)
        Me.myCtrlButtonsInfo.TabIndex = 7
        Me.myCtrlButtonsInfo.TabStop = False
        Me.myCtrlButtonsInfo.Text = "Medien"
        '
        'mcCtrlButtonsInPanel
        '
        Me.mcCtrlButtonsInPanel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mcCtrlButtonsInPanel.Location = New System.Drawing.Point(8, 24)
        Me.mcCtrlButtonsInPanel.Name = "mcCtrlButtonsInPanel"
        Me.mcCtrlButtonsInPanel.Size = New System.Drawing.Size(160, 21)
        Me.mcCtrlButtonsInPanel.TabIndex = 3
        '
        'myCtrlTabButton
        '
        Me.myCtrlTabButton.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.myCtrlTabButton.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage9, Me.TabPage10, Me.TabPage11, Me.TabPage12})
        Me.myCtrlTabButton.Location = New System.Drawing.Point(8, 56)
        Me.myCtrlTabButton.Multiline = True
        Me.myCtrlTabButton.Name = "myCtrlTabButton"
        Me.myCtrlTabButton.SelectedIndex = 0
        Me.myCtrlTabButton.Size = New System.Drawing.Size(340, 200)
        Me.myCtrlTabButton.TabIndex = 0
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage9.Controls.AddRange(New System.Windows.Forms.Control() {Me.McCtrlEditTitle2})
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(332, 171)
        Me.TabPage9.TabIndex = 6
        Me.TabPage9.Text = "Button Medium 1"
        Me.TabPage9.Visible = False
        '
        'McCtrlEditTitle2
        '
        Me.McCtrlEditTitle2.Location = New System.Drawing.Point(8, 24)
        Me.McCtrlEditTitle2.Title = Nothing
        Me.McCtrlEditTitle2.Name = "McCtrlEditTitle2"
        Me.McCtrlEditTitle2.Size = New System.Drawing.Size(248, 40)
        Me.McCtrlEditTitle2.TabIndex = 7
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage10.Controls.AddRange(New System.Windows.Forms.Control() {Me.McCtrlEditTitle3})
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(332, 171)
        Me.TabPage10.TabIndex = 7
        Me.TabPage10.Text = "Button Medium 2"
        Me.TabPage10.Visible = False
        '
        'McCtrlEditTitle3
        '
        Me.McCtrlEditTitle3.Location = New System.Drawing.Point(16, 40)
        Me.McCtrlEditTitle3.Title = Nothing
        Me.McCtrlEditTitle3.Name = "McCtrlEditTitle3"
        Me.McCtrlEditTitle3.Size = New System.Drawing.Size(248, 40)
        Me.McCtrlEditTitle3.TabIndex = 8
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage11.Controls.AddRange(New System.Windows.Forms.Control() {Me.McCtrlEditTitle4})
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(332, 171)
        Me.TabPage11.TabIndex = 8
        Me.TabPage11.Text = "Button Medium 3"
        Me.TabPage11.Visible = False
        '
        'McCtrlEditTitle4
        '
        Me.McCtrlEditTitle4.Location = New System.Drawing.Point(8, 32)
        Me.McCtrlEditTitle4.Title = Nothing
        Me.McCtrlEditTitle4.Name = "McCtrlEditTitle4"
        Me.McCtrlEditTitle4.Size = New System.Drawing.Size(248, 40)
        Me.McCtrlEditTitle4.TabIndex = 8
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(332, 171)
        Me.TabPage12.TabIndex = 9
        Me.TabPage12.Text = "Button Medium 4"
        Me.TabPage12.Visible = False
        '
        'myCtrlId
        '
        Me.myCtrlId.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlId.Location = New System.Drawing.Point(16, 8)
        Me.myCtrlId.Name = "myCtrlId"
        Me.myCtrlId.Size = New System.Drawing.Size(592, 24)
        Me.myCtrlId.TabIndex = 8
        Me.myCtrlId.Text = "id"
        Me.myCtrlId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'myCtrlEditComments
        '
        Me.myCtrlEditComments.Location = New System.Drawing.Point(8, 80)
        Me.myCtrlEditComments.StrComments = "Comment:"
        Me.myCtrlEditComments.Name = "myCtrlEditComments"
        Me.myCtrlEditComments.Size = New System.Drawing.Size(728, 56)
        Me.myCtrlEditComments.TabIndex = 9
        '
        'myCtrlXmlInfo
        '
        Me.myCtrlXmlInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.myCtrlXmlInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlXmlFileName, Me.btnXmlLoadFromFile, Me.btnXmlSaveToFile})
        Me.myCtrlXmlInfo.Location = New System.Drawing.Point(216, 200)
        Me.myCtrlXmlInfo.Name = "myCtrlXmlInfo"
        Me.myCtrlXmlInfo.Size = New System.Drawing.Size(520, 48)
        Me.myCtrlXmlInfo.TabIndex = 10
        Me.myCtrlXmlInfo.TabStop = False
        Me.myCtrlXmlInfo.Text = "xml file"
        '
        'myCtrlXmlFileName
        '
        Me.myCtrlXmlFileName.Enabled = False
        Me.myCtrlXmlFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myCtrlXmlFileName.Location = New System.Drawing.Point(272, 10)
        Me.myCtrlXmlFileName.Multiline = True
        Me.myCtrlXmlFileName.Name = "myCtrlXmlFileName"
        Me.myCtrlXmlFileName.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.myCtrlXmlFileName.Size = New System.Drawing.Size(240, 35)
        Me.myCtrlXmlFileName.TabIndex = 8
        Me.myCtrlXmlFileName.Text = "filename"
        '
        'btnXmlLoadFromFile
        '
        Me.btnXmlLoadFromFile.BackColor = System.Drawing.Color.Gainsboro
        Me.btnXmlLoadFromFile.Location = New System.Drawing.Point(136, 13)
        Me.btnXmlLoadFromFile.Name = "btnXmlLoadFromFile"
        Me.btnXmlLoadFromFile.Size = New System.Drawing.Size(128, 23)
        Me.btnXmlLoadFromFile.TabIndex = 7
        Me.btnXmlLoadFromFile.Text = "Load mct.xml from file"
        '
        'btnXmlSaveToFile
        '
        Me.btnXmlSaveToFile.BackColor = System.Drawing.Color.Gainsboro
        Me.btnXmlSaveToFile.Location = New System.Drawing.Point(8, 13)
        Me.btnXmlSaveToFile.Name = "btnXmlSaveToFile"
        Me.btnXmlSaveToFile.Size = New System.Drawing.Size(120, 23)
        Me.btnXmlSaveToFile.TabIndex = 6
        Me.btnXmlSaveToFile.Text = "Save mct.xml to file"
        '
        'TE
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(750, 521)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.myCtrlXmlInfo, Me.myCtrlEditComments, Me.myCtrlMediaInfo, Me.myCtrlEditTitle, Me.myCtrlEditText, Me.myCtrlPanelsInfo, Me.myBtnClose, Me.myCtrlButtonsInfo, Me.myCtrlId})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TE"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xml File"
        Me.myCtrlPanelsInfo.ResumeLayout(False)
        Me.myCtrlMediaInfo.ResumeLayout(False)
        Me.myCtrlTabMedium.ResumeLayout(False)
        Me.myCtrlTabM_Mol.ResumeLayout(False)
        Me.myCtrlTabM_Flash.ResumeLayout(False)
        Me.myCtrlTabM_Pic.ResumeLayout(False)
        Me.myCtrlTabM_2D3D.ResumeLayout(False)
        Me.myCtrlTabM_2D3D_Tab.ResumeLayout(False)
        Me.myCtrlTabM_2D3D_Tab2D.ResumeLayout(False)
        Me.myCtrlTabM_2D3D_Tab3D.ResumeLayout(False)
        Me.myCtrlButtonsInfo.ResumeLayout(False)
        Me.myCtrlTabButton.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.myCtrlXmlInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents myBtnClose As System.Windows.Forms.Button
    Friend WithEvents myCtrlPanels As System.Windows.Forms.ComboBox
    Friend WithEvents myCtrlTabM_Mol As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_Flash As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_Pic As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_Browser As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_2D3D As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_Movie As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents McCtrlEditTitle2 As ControlString
    Friend WithEvents McCtrlEditTitle3 As ControlString
    Friend WithEvents McCtrlEditTitle4 As ControlString
    Friend WithEvents myCtrlPanelsInfo As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlEditText As UControlQueryToolComment
    Friend WithEvents myCtrlEditTitle As ControlString
    Friend WithEvents myCtrlId As System.Windows.Forms.Label
    Friend WithEvents mcCtrlButtonsInPanel As System.Windows.Forms.ComboBox
    Friend WithEvents mcCtrlMediaInPanel As System.Windows.Forms.ComboBox
    Friend WithEvents myCtrlMediaInfo As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlButtonsInfo As System.Windows.Forms.GroupBox
    Friend WithEvents myCtrlEditComments As ControlStringComments
    Friend WithEvents myCtrlTabM_Mol_File As ControlStringPosition
    Friend WithEvents myCtrlTabM_Mol_Pos As S
    Friend WithEvents myCtrlTabM_Flash_File As ControlStringPosition
    Friend WithEvents myCtrlTabM_Flash_Pos As S
    Friend WithEvents myCtrlTabM_Flash_Loop As System.Windows.Forms.CheckBox
    Friend WithEvents myCtrlTabM_Pic_File As ControlStringPosition
    Friend WithEvents myCtrlTabM_Pic_Pos As S
    Friend WithEvents myCtrlTabM_Pic_Align As FindOrientation
    Friend WithEvents myCtrlTabM_2D3D_Pos As S
    Friend WithEvents myCtrlTabM_2D3D_2D_File As ControlStringPosition
    Friend WithEvents myCtrlTabM_2D3D_Tab As System.Windows.Forms.TabControl
    Friend WithEvents myCtrlTabM_2D3D_3D_File As ControlStringPosition
    Friend WithEvents myCtrlTabM_2D3D_Tab2D As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabM_2D3D_Tab3D As System.Windows.Forms.TabPage
    Friend WithEvents myCtrlTabMedium As System.Windows.Forms.TabControl
    Friend WithEvents myCtrlTabButton As System.Windows.Forms.TabControl
    Friend WithEvents btnXmlSaveToFile As System.Windows.Forms.Button
    Friend WithEvents btnXmlLoadFromFile As System.Windows.Forms.Button
    Friend WithEvents myCtrlXmlFileName As System.Windows.Forms.TextBox
    Friend WithEvents myCtrlXmlInfo As System.Windows.Forms.GroupBox

End Class
