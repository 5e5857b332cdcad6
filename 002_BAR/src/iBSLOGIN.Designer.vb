Partial Class iBSLOGIN
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.F7 = New System.Windows.Forms.Button()
    Me.F8 = New System.Windows.Forms.Button()
    Me.lblPasswort = New System.Windows.Forms.Label()
    Me.lblUser = New System.Windows.Forms.Label()
    Me.lblFirma = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.txtPasswort = New CYLARIA.ENTW.iBS.iBSTextBox()
    Me.txtBenutzer = New CYLARIA.ENTW.iBS.iBSTextBox()
    Me.ucboFirma = New Infragistics.Win.UltraWinGrid.UltraCombo()
    Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
    Me.CB_ALF = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.CB_HOE = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.CB_111 = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.B_AUFZU = New CYLARIA.ENTW.iBS.iBSButton()
    Me.CB_SOUND_ON = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.CB_PFO = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.B_FTP = New CYLARIA.ENTW.iBS.iBSButton()
    Me.B_380 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton()
    Me.F2 = New System.Windows.Forms.Button()
    Me.F3 = New System.Windows.Forms.Button()
    Me.B_TP001 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.GB_LOG = New System.Windows.Forms.GroupBox()
    Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.LB_ANZ = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.B_ROT = New CYLARIA.ENTW.iBS.iBSButton()
    Me.B_GRUEN = New CYLARIA.ENTW.iBS.iBSButton()
    Me.LB_SRG = New Infragistics.Win.Misc.UltraLabel()
    Me.LB_111 = New Infragistics.Win.Misc.UltraLabel()
    Me.LB_HOE = New Infragistics.Win.Misc.UltraLabel()
    Me.LB_ALF = New Infragistics.Win.Misc.UltraLabel()
    Me.LB_PFO = New Infragistics.Win.Misc.UltraLabel()
    Me.GB_1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
    Me.GB_2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.btnEnde = New System.Windows.Forms.Button()
    Me.GB_3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.F4 = New System.Windows.Forms.Button()
    CType(Me.ucboFirma, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_LOG.SuspendLayout()
    CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'F7
    '
    Me.F7.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.F7.Location = New System.Drawing.Point(117, 126)
    Me.F7.Margin = New System.Windows.Forms.Padding(4)
    Me.F7.Name = "F7"
    Me.F7.Size = New System.Drawing.Size(100, 25)
    Me.F7.TabIndex = 4
    Me.F7.Text = "F7: Ende"
    Me.tipFTaste.SetToolTip(Me.F7, "F7: Abbruch/Programmende.")
    '
    'F8
    '
    Me.F8.Location = New System.Drawing.Point(249, 126)
    Me.F8.Margin = New System.Windows.Forms.Padding(4)
    Me.F8.Name = "F8"
    Me.F8.Size = New System.Drawing.Size(100, 25)
    Me.F8.TabIndex = 3
    Me.F8.Text = "F8: OK"
    Me.tipFTaste.SetToolTip(Me.F8, "Weiter im Programm...")
    '
    'lblPasswort
    '
    Me.lblPasswort.AutoSize = True
    Me.lblPasswort.Location = New System.Drawing.Point(16, 35)
    Me.lblPasswort.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblPasswort.Name = "lblPasswort"
    Me.lblPasswort.Size = New System.Drawing.Size(65, 17)
    Me.lblPasswort.TabIndex = 10
    Me.lblPasswort.Text = "Passwort"
    '
    'lblUser
    '
    Me.lblUser.AutoSize = True
    Me.lblUser.Location = New System.Drawing.Point(16, 18)
    Me.lblUser.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblUser.Name = "lblUser"
    Me.lblUser.Size = New System.Drawing.Size(65, 17)
    Me.lblUser.TabIndex = 9
    Me.lblUser.Text = "Benutzer"
    '
    'lblFirma
    '
    Me.lblFirma.AutoSize = True
    Me.lblFirma.iBSMerkmal01 = Nothing
    Me.lblFirma.iBSMerkmal02 = Nothing
    Me.lblFirma.Location = New System.Drawing.Point(16, 84)
    Me.lblFirma.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblFirma.Name = "lblFirma"
    Me.lblFirma.Size = New System.Drawing.Size(43, 17)
    Me.lblFirma.TabIndex = 14
    Me.lblFirma.Text = "Firma"
    '
    'txtPasswort
    '
    Me.txtPasswort.iBSAutoSelect = True
    Me.txtPasswort.iBSDisplayFormat = Nothing
    Me.txtPasswort.iBSFNr = 0
    Me.txtPasswort.iBSMerkmal01 = Nothing
    Me.txtPasswort.iBSMerkmal02 = Nothing
    Me.txtPasswort.iBSPruefStatus = Nothing
    Me.txtPasswort.iBSSMOD_ok = False
    Me.txtPasswort.Location = New System.Drawing.Point(117, 37)
    Me.txtPasswort.Margin = New System.Windows.Forms.Padding(4)
    Me.txtPasswort.MaxLength = 14
    Me.txtPasswort.Name = "txtPasswort"
    Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtPasswort.Size = New System.Drawing.Size(231, 22)
    Me.txtPasswort.TabIndex = 1
    '
    'txtBenutzer
    '
    Me.txtBenutzer.iBSAutoSelect = True
    Me.txtBenutzer.iBSDisplayFormat = Nothing
    Me.txtBenutzer.iBSFNr = 0
    Me.txtBenutzer.iBSMerkmal01 = Nothing
    Me.txtBenutzer.iBSMerkmal02 = Nothing
    Me.txtBenutzer.iBSPruefStatus = Nothing
    Me.txtBenutzer.iBSSMOD_ok = False
    Me.txtBenutzer.Location = New System.Drawing.Point(117, 14)
    Me.txtBenutzer.Margin = New System.Windows.Forms.Padding(4)
    Me.txtBenutzer.MaxLength = 14
    Me.txtBenutzer.Name = "txtBenutzer"
    Me.txtBenutzer.Size = New System.Drawing.Size(231, 22)
    Me.txtBenutzer.TabIndex = 0
    '
    'ucboFirma
    '
    Me.ucboFirma.DisplayLayout.MaxRowScrollRegions = 1
    Appearance1.TextVAlignAsString = "Middle"
    Me.ucboFirma.DisplayLayout.Override.CellAppearance = Appearance1
    Appearance2.BorderAlpha = Infragistics.Win.Alpha.Transparent
    Me.ucboFirma.DisplayLayout.Override.RowAppearance = Appearance2
    Me.ucboFirma.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Me.ucboFirma.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
    Me.ucboFirma.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
    Me.ucboFirma.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
    Me.ucboFirma.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
    Me.ucboFirma.Location = New System.Drawing.Point(117, 79)
    Me.ucboFirma.Margin = New System.Windows.Forms.Padding(4)
    Me.ucboFirma.Name = "ucboFirma"
    Me.ucboFirma.Size = New System.Drawing.Size(232, 25)
    Me.ucboFirma.TabIndex = 2
    '
    'CB_ALF
    '
    Me.CB_ALF.BackColor = System.Drawing.SystemColors.Control
    Me.CB_ALF.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CB_ALF.iBSMerkmal01 = Nothing
    Me.CB_ALF.iBSMerkmal02 = Nothing
    Me.CB_ALF.Location = New System.Drawing.Point(20, 39)
    Me.CB_ALF.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_ALF.Name = "CB_ALF"
    Me.CB_ALF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_ALF.Size = New System.Drawing.Size(300, 25)
    Me.CB_ALF.TabIndex = 11
    Me.CB_ALF.Text = "Startprogramm = Allgemeinfaktura"
    Me.CB_ALF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.tipFTaste.SetToolTip(Me.CB_ALF, "Aktiviert: Die Allgemeinfaktura wird als Hauptsteuerprogramm aufgerufen.")
    Me.CB_ALF.UseVisualStyleBackColor = False
    Me.CB_ALF.Visible = False
    '
    'CB_HOE
    '
    Me.CB_HOE.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CB_HOE.iBSMerkmal01 = Nothing
    Me.CB_HOE.iBSMerkmal02 = Nothing
    Me.CB_HOE.Location = New System.Drawing.Point(20, 65)
    Me.CB_HOE.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_HOE.Name = "CB_HOE"
    Me.CB_HOE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_HOE.Size = New System.Drawing.Size(300, 25)
    Me.CB_HOE.TabIndex = 12
    Me.CB_HOE.Text = "Startprogramm = Standardmenü"
    Me.CB_HOE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.tipFTaste.SetToolTip(Me.CB_HOE, "Aktiviert: Das Standardmenü wird als Hauptsteuerprogramm aufgerufen.")
    Me.CB_HOE.UseVisualStyleBackColor = True
    Me.CB_HOE.Visible = False
    '
    'CB_111
    '
    Me.CB_111.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CB_111.iBSMerkmal01 = Nothing
    Me.CB_111.iBSMerkmal02 = Nothing
    Me.CB_111.Location = New System.Drawing.Point(20, 12)
    Me.CB_111.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_111.Name = "CB_111"
    Me.CB_111.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_111.Size = New System.Drawing.Size(300, 25)
    Me.CB_111.TabIndex = 10
    Me.CB_111.Text = "Startprogramm = Projektverwaltung"
    Me.CB_111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.tipFTaste.SetToolTip(Me.CB_111, "Aktiviert: Die Projektverwaltung wird als Hauptsteuerprogramm aufgerufen.")
    Me.CB_111.UseVisualStyleBackColor = True
    Me.CB_111.Visible = False
    '
    'B_AUFZU
    '
    Me.B_AUFZU.Image = Global.BAR.My.Resources.Resources.down_16
    Me.B_AUFZU.Location = New System.Drawing.Point(90, 126)
    Me.B_AUFZU.Name = "B_AUFZU"
    Me.B_AUFZU.Size = New System.Drawing.Size(27, 25)
    Me.B_AUFZU.TabIndex = 445
    Me.tipFTaste.SetToolTip(Me.B_AUFZU, "Wahl des Startprogrammes.")
    Me.B_AUFZU.UseVisualStyleBackColor = True
    '
    'CB_SOUND_ON
    '
    Me.CB_SOUND_ON.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CB_SOUND_ON.iBSMerkmal01 = Nothing
    Me.CB_SOUND_ON.iBSMerkmal02 = Nothing
    Me.CB_SOUND_ON.Image = Global.BAR.My.Resources.Resources.music_16
    Me.CB_SOUND_ON.Location = New System.Drawing.Point(299, 152)
    Me.CB_SOUND_ON.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_SOUND_ON.Name = "CB_SOUND_ON"
    Me.CB_SOUND_ON.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_SOUND_ON.Size = New System.Drawing.Size(50, 25)
    Me.CB_SOUND_ON.TabIndex = 301
    Me.CB_SOUND_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.tipFTaste.SetToolTip(Me.CB_SOUND_ON, "Sound Ein/Aus")
    Me.CB_SOUND_ON.UseVisualStyleBackColor = True
    Me.CB_SOUND_ON.Visible = False
    '
    'CB_PFO
    '
    Me.CB_PFO.BackColor = System.Drawing.SystemColors.Control
    Me.CB_PFO.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CB_PFO.iBSMerkmal01 = Nothing
    Me.CB_PFO.iBSMerkmal02 = Nothing
    Me.CB_PFO.Location = New System.Drawing.Point(20, 100)
    Me.CB_PFO.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_PFO.Name = "CB_PFO"
    Me.CB_PFO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_PFO.Size = New System.Drawing.Size(300, 25)
    Me.CB_PFO.TabIndex = 13
    Me.CB_PFO.Text = "Startprogramm = Programmfavoriten"
    Me.CB_PFO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.tipFTaste.SetToolTip(Me.CB_PFO, "Aktiviert: Die Programmfavoriten werden als Hauptsteuerprogramm aufgerufen.")
    Me.CB_PFO.UseVisualStyleBackColor = False
    Me.CB_PFO.Visible = False
    '
    'B_FTP
    '
    Me.B_FTP.Image = Global.BAR.My.Resources.Resources.apps_24
    Me.B_FTP.Location = New System.Drawing.Point(84, 79)
    Me.B_FTP.Name = "B_FTP"
    Me.B_FTP.Size = New System.Drawing.Size(27, 25)
    Me.B_FTP.TabIndex = 453
    Me.tipFTaste.SetToolTip(Me.B_FTP, "FTP999")
    Me.B_FTP.UseVisualStyleBackColor = True
    Me.B_FTP.Visible = False
    '
    'B_380
    '
    Me.B_380.Image = Global.BAR.My.Resources.Resources.cart_16
    Me.B_380.Location = New System.Drawing.Point(43, 104)
    Me.B_380.Name = "B_380"
    Me.B_380.Size = New System.Drawing.Size(54, 25)
    Me.B_380.TabIndex = 455
    Me.tipFTaste.SetToolTip(Me.B_380, "ALF aktivieren.")
    Me.B_380.UseVisualStyleBackColor = True
    Me.B_380.Visible = False
    '
    'B_BIS
    '
    Me.B_BIS.Image = Global.BAR.My.Resources.Resources.about_16
    Me.B_BIS.Location = New System.Drawing.Point(43, 126)
    Me.B_BIS.Name = "B_BIS"
    Me.B_BIS.Size = New System.Drawing.Size(27, 25)
    Me.B_BIS.TabIndex = 454
    Me.tipFTaste.SetToolTip(Me.B_BIS, "BIS (BauauftragsInformationsSystem) aktivieren.")
    Me.B_BIS.UseVisualStyleBackColor = True
    Me.B_BIS.Visible = False
    '
    'F2
    '
    Me.F2.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.F2.Location = New System.Drawing.Point(277, 37)
    Me.F2.Margin = New System.Windows.Forms.Padding(4)
    Me.F2.Name = "F2"
    Me.F2.Size = New System.Drawing.Size(35, 22)
    Me.F2.TabIndex = 847
    Me.F2.Text = "F2"
    Me.tipFTaste.SetToolTip(Me.F2, "F2: Aufruf Hauptmenü 'Projektverwaltung'.")
    Me.F2.Visible = False
    '
    'F3
    '
    Me.F3.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.F3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.F3.Location = New System.Drawing.Point(312, 37)
    Me.F3.Margin = New System.Windows.Forms.Padding(4)
    Me.F3.Name = "F3"
    Me.F3.Size = New System.Drawing.Size(35, 22)
    Me.F3.TabIndex = 848
    Me.F3.Text = "F3"
    Me.tipFTaste.SetToolTip(Me.F3, "F3: Aufruf Hauptmenü 'Allgemeinfaktura'.")
    Me.F3.Visible = False
    '
    'B_TP001
    '
    Me.B_TP001.Image = Global.BAR.My.Resources.Resources.adfav_24
    Me.B_TP001.Location = New System.Drawing.Point(88, 11)
    Me.B_TP001.Name = "B_TP001"
    Me.B_TP001.Size = New System.Drawing.Size(27, 25)
    Me.B_TP001.TabIndex = 850
    Me.B_TP001.UseVisualStyleBackColor = True
    Me.B_TP001.Visible = False
    '
    'GB_LOG
    '
    Me.GB_LOG.BackColor = System.Drawing.SystemColors.Control
    Me.GB_LOG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.GB_LOG.Controls.Add(Me.IBSuGroupBox2)
    Me.GB_LOG.Controls.Add(Me.CB_PFO)
    Me.GB_LOG.Controls.Add(Me.CB_111)
    Me.GB_LOG.Controls.Add(Me.CB_HOE)
    Me.GB_LOG.Controls.Add(Me.CB_ALF)
    Me.GB_LOG.Location = New System.Drawing.Point(16, 180)
    Me.GB_LOG.Name = "GB_LOG"
    Me.GB_LOG.Size = New System.Drawing.Size(335, 130)
    Me.GB_LOG.TabIndex = 299
    Me.GB_LOG.TabStop = False
    '
    'IBSuGroupBox2
    '
    Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance3.BackColor = System.Drawing.Color.Green
    Me.IBSuGroupBox2.Appearance = Appearance3
    Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
    Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
    Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
    Me.IBSuGroupBox2.Location = New System.Drawing.Point(13, 93)
    Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
    Me.IBSuGroupBox2.Size = New System.Drawing.Size(305, 2)
    Me.IBSuGroupBox2.TabIndex = 373
    '
    'LB_ANZ
    '
    Me.LB_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LB_ANZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.LB_ANZ.iBSMerkmal01 = Nothing
    Me.LB_ANZ.iBSMerkmal02 = Nothing
    Me.LB_ANZ.Location = New System.Drawing.Point(117, 157)
    Me.LB_ANZ.Name = "LB_ANZ"
    Me.LB_ANZ.Size = New System.Drawing.Size(226, 15)
    Me.LB_ANZ.TabIndex = 300
    Me.LB_ANZ.Text = "Benutzerprüfung aktiv..."
    '
    'B_ROT
    '
    Me.B_ROT.BackColor = System.Drawing.Color.IndianRed
    Me.B_ROT.Image = Global.BAR.My.Resources.Resources.lock_16
    Me.B_ROT.Location = New System.Drawing.Point(16, 126)
    Me.B_ROT.Name = "B_ROT"
    Me.B_ROT.Size = New System.Drawing.Size(27, 25)
    Me.B_ROT.TabIndex = 443
    Me.B_ROT.UseVisualStyleBackColor = False
    '
    'B_GRUEN
    '
    Me.B_GRUEN.BackColor = System.Drawing.Color.Lime
    Me.B_GRUEN.Image = Global.BAR.My.Resources.Resources.ulock_16
    Me.B_GRUEN.Location = New System.Drawing.Point(16, 126)
    Me.B_GRUEN.Name = "B_GRUEN"
    Me.B_GRUEN.Size = New System.Drawing.Size(27, 25)
    Me.B_GRUEN.TabIndex = 444
    Me.B_GRUEN.UseVisualStyleBackColor = False
    '
    'LB_SRG
    '
    Appearance4.BackColor = System.Drawing.Color.Red
    Appearance4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance4.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance4.BorderColor3DBase = System.Drawing.Color.Transparent
    Me.LB_SRG.Appearance = Appearance4
    Me.LB_SRG.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_SRG.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_SRG.Location = New System.Drawing.Point(230, 135)
    Me.LB_SRG.Name = "LB_SRG"
    Me.LB_SRG.Size = New System.Drawing.Size(6, 6)
    Me.LB_SRG.TabIndex = 447
    Me.LB_SRG.Text = "♦"
    Me.LB_SRG.Visible = False
    '
    'LB_111
    '
    Appearance5.BackColor = System.Drawing.Color.Red
    Appearance5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance5.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance5.BorderColor3DBase = System.Drawing.Color.Transparent
    Me.LB_111.Appearance = Appearance5
    Me.LB_111.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_111.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_111.Location = New System.Drawing.Point(25, 200)
    Me.LB_111.Name = "LB_111"
    Me.LB_111.Size = New System.Drawing.Size(6, 6)
    Me.LB_111.TabIndex = 448
    Me.LB_111.Text = "♦"
    Me.LB_111.Visible = False
    '
    'LB_HOE
    '
    Appearance6.BackColor = System.Drawing.Color.Green
    Appearance6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance6.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance6.BorderColor3DBase = System.Drawing.Color.Transparent
    Me.LB_HOE.Appearance = Appearance6
    Me.LB_HOE.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_HOE.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_HOE.Location = New System.Drawing.Point(25, 287)
    Me.LB_HOE.Name = "LB_HOE"
    Me.LB_HOE.Size = New System.Drawing.Size(6, 6)
    Me.LB_HOE.TabIndex = 449
    Me.LB_HOE.Text = "♦"
    Me.LB_HOE.Visible = False
    '
    'LB_ALF
    '
    Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Appearance7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance7.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance7.BorderColor3DBase = System.Drawing.Color.Transparent
    Me.LB_ALF.Appearance = Appearance7
    Me.LB_ALF.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_ALF.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_ALF.Location = New System.Drawing.Point(25, 252)
    Me.LB_ALF.Name = "LB_ALF"
    Me.LB_ALF.Size = New System.Drawing.Size(6, 6)
    Me.LB_ALF.TabIndex = 450
    Me.LB_ALF.Text = "♦"
    Me.LB_ALF.Visible = False
    '
    'LB_PFO
    '
    Appearance8.BackColor = System.Drawing.Color.Yellow
    Appearance8.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance8.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance8.BorderColor3DBase = System.Drawing.Color.Transparent
    Me.LB_PFO.Appearance = Appearance8
    Me.LB_PFO.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_PFO.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    Me.LB_PFO.Location = New System.Drawing.Point(25, 226)
    Me.LB_PFO.Name = "LB_PFO"
    Me.LB_PFO.Size = New System.Drawing.Size(6, 6)
    Me.LB_PFO.TabIndex = 451
    Me.LB_PFO.Visible = False
    '
    'GB_1
    '
    Me.GB_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.GB_1.Appearance = Appearance9
    Me.GB_1.iBSHilfe_Einsprung = Nothing
    Me.GB_1.iBSMerkmal01 = Nothing
    Me.GB_1.iBSMerkmal02 = Nothing
    Me.GB_1.Location = New System.Drawing.Point(16, 68)
    Me.GB_1.Name = "GB_1"
    Me.GB_1.Size = New System.Drawing.Size(332, 2)
    Me.GB_1.TabIndex = 842
    '
    'UPB
    '
    Appearance10.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
    Me.UPB.FillAppearance = Appearance10
    Me.UPB.Location = New System.Drawing.Point(16, 160)
    Me.UPB.Name = "UPB"
    Me.UPB.Size = New System.Drawing.Size(95, 10)
    Me.UPB.TabIndex = 843
    Me.UPB.Text = "[Formatted]"
    Me.UPB.Visible = False
    '
    'GB_2
    '
    Me.GB_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.GB_2.Appearance = Appearance11
    Me.GB_2.iBSHilfe_Einsprung = Nothing
    Me.GB_2.iBSMerkmal01 = Nothing
    Me.GB_2.iBSMerkmal02 = Nothing
    Me.GB_2.Location = New System.Drawing.Point(117, 114)
    Me.GB_2.Name = "GB_2"
    Me.GB_2.Size = New System.Drawing.Size(232, 2)
    Me.GB_2.TabIndex = 843
    '
    'btnEnde
    '
    Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnEnde.Location = New System.Drawing.Point(117, 126)
    Me.btnEnde.Margin = New System.Windows.Forms.Padding(4)
    Me.btnEnde.Name = "btnEnde"
    Me.btnEnde.Size = New System.Drawing.Size(100, 25)
    Me.btnEnde.TabIndex = 4
    Me.btnEnde.Text = "F7: Ende"
    '
    'GB_3
    '
    Me.GB_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.GB_3.Appearance = Appearance12
    Me.GB_3.iBSHilfe_Einsprung = Nothing
    Me.GB_3.iBSMerkmal01 = Nothing
    Me.GB_3.iBSMerkmal02 = Nothing
    Me.GB_3.Location = New System.Drawing.Point(18, 175)
    Me.GB_3.Name = "GB_3"
    Me.GB_3.Size = New System.Drawing.Size(332, 2)
    Me.GB_3.TabIndex = 845
    '
    'F4
    '
    Me.F4.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.F4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.F4.Location = New System.Drawing.Point(1, 107)
    Me.F4.Margin = New System.Windows.Forms.Padding(4)
    Me.F4.Name = "F4"
    Me.F4.Size = New System.Drawing.Size(35, 22)
    Me.F4.TabIndex = 849
    Me.F4.Text = "F4"
    Me.F4.Visible = False
    '
    'iBSLOGIN
    '
    Me.AcceptButton = Me.F8
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CancelButton = Me.F7
    Me.ClientSize = New System.Drawing.Size(368, 345)
    Me.Controls.Add(Me.B_TP001)
    Me.Controls.Add(Me.F4)
    Me.Controls.Add(Me.F3)
    Me.Controls.Add(Me.F2)
    Me.Controls.Add(Me.GB_3)
    Me.Controls.Add(Me.GB_2)
    Me.Controls.Add(Me.UPB)
    Me.Controls.Add(Me.GB_1)
    Me.Controls.Add(Me.B_380)
    Me.Controls.Add(Me.B_BIS)
    Me.Controls.Add(Me.B_FTP)
    Me.Controls.Add(Me.LB_PFO)
    Me.Controls.Add(Me.CB_SOUND_ON)
    Me.Controls.Add(Me.LB_ALF)
    Me.Controls.Add(Me.LB_HOE)
    Me.Controls.Add(Me.LB_111)
    Me.Controls.Add(Me.LB_SRG)
    Me.Controls.Add(Me.B_AUFZU)
    Me.Controls.Add(Me.B_GRUEN)
    Me.Controls.Add(Me.LB_ANZ)
    Me.Controls.Add(Me.B_ROT)
    Me.Controls.Add(Me.GB_LOG)
    Me.Controls.Add(Me.F7)
    Me.Controls.Add(Me.F8)
    Me.Controls.Add(Me.ucboFirma)
    Me.Controls.Add(Me.lblFirma)
    Me.Controls.Add(Me.lblPasswort)
    Me.Controls.Add(Me.lblUser)
    Me.Controls.Add(Me.txtPasswort)
    Me.Controls.Add(Me.txtBenutzer)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.iBSMitStatusStrip = False
    Me.iBSRelease = "01.01"
    Me.Margin = New System.Windows.Forms.Padding(5)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "iBSLOGIN"
    Me.ShowInTaskbar = True
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Anmeldung Bauauftragsrechnung (👉BAR)"
    Me.Controls.SetChildIndex(Me.txtBenutzer, 0)
    Me.Controls.SetChildIndex(Me.txtPasswort, 0)
    Me.Controls.SetChildIndex(Me.lblUser, 0)
    Me.Controls.SetChildIndex(Me.lblPasswort, 0)
    Me.Controls.SetChildIndex(Me.lblFirma, 0)
    Me.Controls.SetChildIndex(Me.ucboFirma, 0)
    Me.Controls.SetChildIndex(Me.F8, 0)
    Me.Controls.SetChildIndex(Me.F7, 0)
    Me.Controls.SetChildIndex(Me.GB_LOG, 0)
    Me.Controls.SetChildIndex(Me.B_ROT, 0)
    Me.Controls.SetChildIndex(Me.LB_ANZ, 0)
    Me.Controls.SetChildIndex(Me.B_GRUEN, 0)
    Me.Controls.SetChildIndex(Me.B_AUFZU, 0)
    Me.Controls.SetChildIndex(Me.LB_SRG, 0)
    Me.Controls.SetChildIndex(Me.LB_111, 0)
    Me.Controls.SetChildIndex(Me.LB_HOE, 0)
    Me.Controls.SetChildIndex(Me.LB_ALF, 0)
    Me.Controls.SetChildIndex(Me.CB_SOUND_ON, 0)
    Me.Controls.SetChildIndex(Me.LB_PFO, 0)
    Me.Controls.SetChildIndex(Me.B_FTP, 0)
    Me.Controls.SetChildIndex(Me.B_BIS, 0)
    Me.Controls.SetChildIndex(Me.B_380, 0)
    Me.Controls.SetChildIndex(Me.GB_1, 0)
    Me.Controls.SetChildIndex(Me.UPB, 0)
    Me.Controls.SetChildIndex(Me.GB_2, 0)
    Me.Controls.SetChildIndex(Me.GB_3, 0)
    Me.Controls.SetChildIndex(Me.F2, 0)
    Me.Controls.SetChildIndex(Me.F3, 0)
    Me.Controls.SetChildIndex(Me.F4, 0)
    Me.Controls.SetChildIndex(Me.B_TP001, 0)
    CType(Me.ucboFirma, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GB_LOG.ResumeLayout(False)
    CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GB_1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GB_2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GB_3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
