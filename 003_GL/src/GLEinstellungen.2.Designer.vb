Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim uteELSTER_PfadZertifikat_EB1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim uteELSTER_PfadZertifikat_EB2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim uteELSTER_PfadDaten_EB1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim uteELSTER_PfadDaten_EB2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim uteELSTER_PfadDLL_EB1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim uteELSTER_PfadDLL_EB2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        '
        'uteELSTER_PfadZertifikat
        '
        Appearance53.Image = My.Resources.Resources.srch_16
        uteELSTER_PfadZertifikat_EB1.Appearance = Appearance53
        uteELSTER_PfadZertifikat_EB1.Key = "PFAD"
        uteELSTER_PfadZertifikat_EB2.Key = "VERSION"
        uteELSTER_PfadZertifikat_EB2.Text = "Elster-Version"
        uteELSTER_PfadZertifikat_EB2.Visible = False
        Me.uteELSTER_PfadZertifikat.ButtonsRight.Add(uteELSTER_PfadZertifikat_EB1)
        Me.uteELSTER_PfadZertifikat.ButtonsRight.Add(uteELSTER_PfadZertifikat_EB2)
        Me.uteELSTER_PfadZertifikat.iBSAutoSelect = True
        Me.uteELSTER_PfadZertifikat.iBSFNr = 0
        Me.uteELSTER_PfadZertifikat.iBSMerkmal01 = Nothing
        Me.uteELSTER_PfadZertifikat.iBSMerkmal02 = Nothing
        Me.uteELSTER_PfadZertifikat.iBSPruefStatus = Nothing
        Me.uteELSTER_PfadZertifikat.iBSSMOD_ok = False
        Me.uteELSTER_PfadZertifikat.Location = New System.Drawing.Point(21, 29)
        Me.uteELSTER_PfadZertifikat.MaxLength = 256
        Me.uteELSTER_PfadZertifikat.Name = "uteELSTER_PfadZertifikat"
        Me.uteELSTER_PfadZertifikat.ShowOverflowIndicator = True
        Me.uteELSTER_PfadZertifikat.Size = New System.Drawing.Size(835, 21)
        Me.uteELSTER_PfadZertifikat.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uteELSTER_PfadDaten)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(879, 68)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Verzeichnis mit den Elster-Daten (ohne FAxxx)"
        '
        'uteELSTER_PfadDaten
        '
        Me.uteELSTER_PfadDaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.Image = My.Resources.Resources.srch_16
        uteELSTER_PfadDaten_EB1.Appearance = Appearance35
        uteELSTER_PfadDaten_EB1.Key = "PFAD"
        uteELSTER_PfadDaten_EB2.Key = "VERSION"
        uteELSTER_PfadDaten_EB2.Text = "Elster-Version"
        uteELSTER_PfadDaten_EB2.Visible = False
        Me.uteELSTER_PfadDaten.ButtonsRight.Add(uteELSTER_PfadDaten_EB1)
        Me.uteELSTER_PfadDaten.ButtonsRight.Add(uteELSTER_PfadDaten_EB2)
        Me.uteELSTER_PfadDaten.iBSAutoSelect = True
        Me.uteELSTER_PfadDaten.iBSFNr = 0
        Me.uteELSTER_PfadDaten.iBSMerkmal01 = Nothing
        Me.uteELSTER_PfadDaten.iBSMerkmal02 = Nothing
        Me.uteELSTER_PfadDaten.iBSPruefStatus = Nothing
        Me.uteELSTER_PfadDaten.iBSSMOD_ok = False
        Me.uteELSTER_PfadDaten.Location = New System.Drawing.Point(21, 29)
        Me.uteELSTER_PfadDaten.MaxLength = 256
        Me.uteELSTER_PfadDaten.Name = "uteELSTER_PfadDaten"
        Me.uteELSTER_PfadDaten.ShowOverflowIndicator = True
        Me.uteELSTER_PfadDaten.Size = New System.Drawing.Size(835, 21)
        Me.uteELSTER_PfadDaten.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.IBSLabel20)
        Me.GroupBox5.Controls.Add(Me.uteELSTER_PROXY_PORT)
        Me.GroupBox5.Controls.Add(Me.IBSLabel19)
        Me.GroupBox5.Controls.Add(Me.uteELSTER_PROXY_PWD)
        Me.GroupBox5.Controls.Add(Me.IBSLabel18)
        Me.GroupBox5.Controls.Add(Me.uteELSTER_PROXY_USER)
        Me.GroupBox5.Controls.Add(Me.IBSLabel17)
        Me.GroupBox5.Controls.Add(Me.uteELSTER_PROXY_IP)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 270)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(879, 455)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Zugang über Proxy (falls kein Proxy im Einsatz, diese Felder leer lassen !!!)"
        '
        'IBSLabel20
        '
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(313, 37)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(26, 13)
        Me.IBSLabel20.TabIndex = 58
        Me.IBSLabel20.Text = "Port"
        '
        'uteELSTER_PROXY_PORT
        '
        Me.uteELSTER_PROXY_PORT.iBSAutoSelect = True
        Me.uteELSTER_PROXY_PORT.iBSFNr = 0
        Me.uteELSTER_PROXY_PORT.iBSMerkmal01 = Nothing
        Me.uteELSTER_PROXY_PORT.iBSMerkmal02 = Nothing
        Me.uteELSTER_PROXY_PORT.iBSPruefStatus = Nothing
        Me.uteELSTER_PROXY_PORT.iBSSMOD_ok = False
        Me.uteELSTER_PROXY_PORT.Location = New System.Drawing.Point(368, 33)
        Me.uteELSTER_PROXY_PORT.MaxLength = 50
        Me.uteELSTER_PROXY_PORT.Name = "uteELSTER_PROXY_PORT"
        Me.uteELSTER_PROXY_PORT.ShowOverflowIndicator = True
        Me.uteELSTER_PROXY_PORT.Size = New System.Drawing.Size(65, 21)
        Me.uteELSTER_PROXY_PORT.TabIndex = 1
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(313, 71)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel19.TabIndex = 56
        Me.IBSLabel19.Text = "Passwort"
        '
        'uteELSTER_PROXY_PWD
        '
        Me.uteELSTER_PROXY_PWD.iBSAutoSelect = True
        Me.uteELSTER_PROXY_PWD.iBSFNr = 0
        Me.uteELSTER_PROXY_PWD.iBSMerkmal01 = Nothing
        Me.uteELSTER_PROXY_PWD.iBSMerkmal02 = Nothing
        Me.uteELSTER_PROXY_PWD.iBSPruefStatus = Nothing
        Me.uteELSTER_PROXY_PWD.iBSSMOD_ok = False
        Me.uteELSTER_PROXY_PWD.Location = New System.Drawing.Point(368, 67)
        Me.uteELSTER_PROXY_PWD.MaxLength = 50
        Me.uteELSTER_PROXY_PWD.Name = "uteELSTER_PROXY_PWD"
        Me.uteELSTER_PROXY_PWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteELSTER_PROXY_PWD.ShowOverflowIndicator = True
        Me.uteELSTER_PROXY_PWD.Size = New System.Drawing.Size(156, 21)
        Me.uteELSTER_PROXY_PWD.TabIndex = 3
        '
        'IBSLabel18
        '
        Me.IBSLabel18.AutoSize = True
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(18, 71)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel18.TabIndex = 54
        Me.IBSLabel18.Text = "Benutzer"
        '
        'uteELSTER_PROXY_USER
        '
        Me.uteELSTER_PROXY_USER.iBSAutoSelect = True
        Me.uteELSTER_PROXY_USER.iBSFNr = 0
        Me.uteELSTER_PROXY_USER.iBSMerkmal01 = Nothing
        Me.uteELSTER_PROXY_USER.iBSMerkmal02 = Nothing
        Me.uteELSTER_PROXY_USER.iBSPruefStatus = Nothing
        Me.uteELSTER_PROXY_USER.iBSSMOD_ok = False
        Me.uteELSTER_PROXY_USER.Location = New System.Drawing.Point(129, 67)
        Me.uteELSTER_PROXY_USER.MaxLength = 50
        Me.uteELSTER_PROXY_USER.Name = "uteELSTER_PROXY_USER"
        Me.uteELSTER_PROXY_USER.ShowOverflowIndicator = True
        Me.uteELSTER_PROXY_USER.Size = New System.Drawing.Size(156, 21)
        Me.uteELSTER_PROXY_USER.TabIndex = 2
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(18, 37)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(105, 13)
        Me.IBSLabel17.TabIndex = 52
        Me.IBSLabel17.Text = "IP des Proxy-Servers"
        '
        'uteELSTER_PROXY_IP
        '
        Me.uteELSTER_PROXY_IP.iBSAutoSelect = True
        Me.uteELSTER_PROXY_IP.iBSFNr = 0
        Me.uteELSTER_PROXY_IP.iBSMerkmal01 = Nothing
        Me.uteELSTER_PROXY_IP.iBSMerkmal02 = Nothing
        Me.uteELSTER_PROXY_IP.iBSPruefStatus = Nothing
        Me.uteELSTER_PROXY_IP.iBSSMOD_ok = False
        Me.uteELSTER_PROXY_IP.Location = New System.Drawing.Point(129, 33)
        Me.uteELSTER_PROXY_IP.MaxLength = 20
        Me.uteELSTER_PROXY_IP.Name = "uteELSTER_PROXY_IP"
        Me.uteELSTER_PROXY_IP.ShowOverflowIndicator = True
        Me.uteELSTER_PROXY_IP.Size = New System.Drawing.Size(156, 21)
        Me.uteELSTER_PROXY_IP.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.uchkELSTER_PATHerweitern)
        Me.GroupBox4.Controls.Add(Me.uteELSTER_PfadDLL)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(879, 87)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Verzeichnis mit den Elster-Modulen"
        '
        'uchkELSTER_PATHerweitern
        '
        Me.uchkELSTER_PATHerweitern.Location = New System.Drawing.Point(21, 56)
        Me.uchkELSTER_PATHerweitern.Name = "uchkELSTER_PATHerweitern"
        Me.uchkELSTER_PATHerweitern.Size = New System.Drawing.Size(447, 20)
        Me.uchkELSTER_PATHerweitern.TabIndex = 6
        Me.uchkELSTER_PATHerweitern.Text = "Umgebungsvariable PATH um dieses Verzeichnis erweitern"
        '
        'uteELSTER_PfadDLL
        '
        Me.uteELSTER_PfadDLL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.Image = My.Resources.Resources.srch_16
        uteELSTER_PfadDLL_EB1.Appearance = Appearance22
        uteELSTER_PfadDLL_EB1.Key = "PFAD"
        uteELSTER_PfadDLL_EB2.Key = "VERSION"
        uteELSTER_PfadDLL_EB2.Text = "Elster-Version"
        uteELSTER_PfadDLL_EB2.Visible = False
        Me.uteELSTER_PfadDLL.ButtonsRight.Add(uteELSTER_PfadDLL_EB1)
        Me.uteELSTER_PfadDLL.ButtonsRight.Add(uteELSTER_PfadDLL_EB2)
        Me.uteELSTER_PfadDLL.iBSAutoSelect = True
        Me.uteELSTER_PfadDLL.iBSFNr = 0
        Me.uteELSTER_PfadDLL.iBSMerkmal01 = Nothing
        Me.uteELSTER_PfadDLL.iBSMerkmal02 = Nothing
        Me.uteELSTER_PfadDLL.iBSPruefStatus = Nothing
        Me.uteELSTER_PfadDLL.iBSSMOD_ok = False
        Me.uteELSTER_PfadDLL.Location = New System.Drawing.Point(21, 29)
        Me.uteELSTER_PfadDLL.MaxLength = 256
        Me.uteELSTER_PfadDLL.Name = "uteELSTER_PfadDLL"
        Me.uteELSTER_PfadDLL.ShowOverflowIndicator = True
        Me.uteELSTER_PfadDLL.Size = New System.Drawing.Size(835, 21)
        Me.uteELSTER_PfadDLL.TabIndex = 0
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl11.Controls.Add(Me.utePROXY_PORT)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl11.Controls.Add(Me.utePROXY_PWD)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl11.Controls.Add(Me.utePROXY_USER)
        Me.UltraTabPageControl11.Controls.Add(Me.uosPROXY_ANMELDUNG)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl11.Controls.Add(Me.utePROXY_IP)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(284, 140)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(26, 13)
        Me.IBSLabel6.TabIndex = 63
        Me.IBSLabel6.Text = "Port"
        '
        'utePROXY_PORT
        '
        Me.utePROXY_PORT.iBSAutoSelect = True
        Me.utePROXY_PORT.iBSFNr = 0
        Me.utePROXY_PORT.iBSMerkmal01 = Nothing
        Me.utePROXY_PORT.iBSMerkmal02 = Nothing
        Me.utePROXY_PORT.iBSPruefStatus = Nothing
        Me.utePROXY_PORT.iBSSMOD_ok = False
        Me.utePROXY_PORT.Location = New System.Drawing.Point(316, 136)
        Me.utePROXY_PORT.MaxLength = 50
        Me.utePROXY_PORT.Name = "utePROXY_PORT"
        Me.utePROXY_PORT.ShowOverflowIndicator = True
        Me.utePROXY_PORT.Size = New System.Drawing.Size(65, 21)
        Me.utePROXY_PORT.TabIndex = 62
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.ForeColor = System.Drawing.Color.Red
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(419, 10)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(290, 13)
        Me.IBSLabel5.TabIndex = 61
        Me.IBSLabel5.Text = "Diese Einstellungen gelten nicht für die Elster-Übertragung!!!"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(11, 226)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel3.TabIndex = 60
        Me.IBSLabel3.Text = "Passwort"
        '
        'utePROXY_PWD
        '
        Me.utePROXY_PWD.iBSAutoSelect = True
        Me.utePROXY_PWD.iBSFNr = 0
        Me.utePROXY_PWD.iBSMerkmal01 = Nothing
        Me.utePROXY_PWD.iBSMerkmal02 = Nothing
        Me.utePROXY_PWD.iBSPruefStatus = Nothing
        Me.utePROXY_PWD.iBSSMOD_ok = False
        Me.utePROXY_PWD.Location = New System.Drawing.Point(122, 222)
        Me.utePROXY_PWD.MaxLength = 50
        Me.utePROXY_PWD.Name = "utePROXY_PWD"
        Me.utePROXY_PWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePROXY_PWD.ReadOnly = True
        Me.utePROXY_PWD.ShowOverflowIndicator = True
        Me.utePROXY_PWD.Size = New System.Drawing.Size(156, 21)
        Me.utePROXY_PWD.TabIndex = 58
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(11, 199)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel4.TabIndex = 59
        Me.IBSLabel4.Text = "Benutzer"
        '
        'utePROXY_USER
        '
        Me.utePROXY_USER.iBSAutoSelect = True
        Me.utePROXY_USER.iBSFNr = 0
        Me.utePROXY_USER.iBSMerkmal01 = Nothing
        Me.utePROXY_USER.iBSMerkmal02 = Nothing
        Me.utePROXY_USER.iBSPruefStatus = Nothing
        Me.utePROXY_USER.iBSSMOD_ok = False
        Me.utePROXY_USER.Location = New System.Drawing.Point(122, 195)
        Me.utePROXY_USER.MaxLength = 50
        Me.utePROXY_USER.Name = "utePROXY_USER"
        Me.utePROXY_USER.ReadOnly = True
        Me.utePROXY_USER.ShowOverflowIndicator = True
        Me.utePROXY_USER.Size = New System.Drawing.Size(156, 21)
        Me.utePROXY_USER.TabIndex = 57
        '
        'uosPROXY_ANMELDUNG
        '
        Me.uosPROXY_ANMELDUNG.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosPROXY_ANMELDUNG.iBSHilfe_Einsprung = Nothing
        Me.uosPROXY_ANMELDUNG.iBSMerkmal01 = Nothing
        Me.uosPROXY_ANMELDUNG.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "OHNE"
        ValueListItem1.DisplayText = "kein Proxy"
        ValueListItem2.DataValue = "ERSTER_AUFRUF"
        ValueListItem2.DisplayText = "Abfrage bei erstem Aufruf in einer Sitzung"
        ValueListItem3.DataValue = "FEST"
        ValueListItem3.DisplayText = "fester eingetragener Benutzer und Passwort (bitte unten angeben)"
        ValueListItem4.DataValue = "DEFAULT"
        ValueListItem4.DisplayText = "Default-Einstellungen"
        Me.uosPROXY_ANMELDUNG.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.uosPROXY_ANMELDUNG.ItemSpacingVertical = 8
        Me.uosPROXY_ANMELDUNG.Location = New System.Drawing.Point(11, 20)
        Me.uosPROXY_ANMELDUNG.Name = "uosPROXY_ANMELDUNG"
        Me.uosPROXY_ANMELDUNG.Size = New System.Drawing.Size(370, 97)
        Me.uosPROXY_ANMELDUNG.TabIndex = 55
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(11, 140)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(105, 13)
        Me.IBSLabel2.TabIndex = 54
        Me.IBSLabel2.Text = "IP des Proxy-Servers"
        '
        'utePROXY_IP
        '
        Me.utePROXY_IP.iBSAutoSelect = True
        Me.utePROXY_IP.iBSFNr = 0
        Me.utePROXY_IP.iBSMerkmal01 = Nothing
        Me.utePROXY_IP.iBSMerkmal02 = Nothing
        Me.utePROXY_IP.iBSPruefStatus = Nothing
        Me.utePROXY_IP.iBSSMOD_ok = False
        Me.utePROXY_IP.Location = New System.Drawing.Point(122, 136)
        Me.utePROXY_IP.MaxLength = 20
        Me.utePROXY_IP.Name = "utePROXY_IP"
        Me.utePROXY_IP.ShowOverflowIndicator = True
        Me.utePROXY_IP.Size = New System.Drawing.Size(156, 21)
        Me.utePROXY_IP.TabIndex = 53
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.GroupBox14)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkSDS_DebKred2SDS)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel56)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_SB_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel57)
        Me.UltraTabPageControl9.Controls.Add(Me.GroupBox9)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel30)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_MAHNUNG_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel31)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel28)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_ZV_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel29)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel26)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_BV_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel27)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel24)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_FSB_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel25)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkSDS_JedeAdresse)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_NACHRICHT_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel21)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel16)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_RG_KENNWORT)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel15)
        Me.UltraTabPageControl9.Controls.Add(Me.uosIBS_SDS)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkSDS_ARCHIV)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl9.Controls.Add(Me.uteSDS_PFAD_INI)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.uneSDS_ZB_FIRMA)
        Me.GroupBox14.Controls.Add(Me.uneSDS_ZB_KRED)
        Me.GroupBox14.Controls.Add(Me.IBSLabel82)
        Me.GroupBox14.Controls.Add(Me.uneSDS_ZB_DEB)
        Me.GroupBox14.Controls.Add(Me.lblSDS_ID_ZUSATZ)
        Me.GroupBox14.Controls.Add(Me.IBSLabel81)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 469)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(882, 120)
        Me.GroupBox14.TabIndex = 29
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Zahlungsbedingungen"
        '
        'uneSDS_ZB_FIRMA
        '
        Me.uneSDS_ZB_FIRMA.FormatString = "0"
        Me.uneSDS_ZB_FIRMA.iBSAutoSelect = True
        Me.uneSDS_ZB_FIRMA.iBSFNr = 0
        Me.uneSDS_ZB_FIRMA.iBSMerkmal01 = Nothing
        Me.uneSDS_ZB_FIRMA.iBSMerkmal02 = Nothing
        Me.uneSDS_ZB_FIRMA.iBSPruefStatus = Nothing
        Me.uneSDS_ZB_FIRMA.iBSSMOD_ok = False
        Me.uneSDS_ZB_FIRMA.Location = New System.Drawing.Point(252, 24)
        Me.uneSDS_ZB_FIRMA.MaskInput = "nnn"
        Me.uneSDS_ZB_FIRMA.MaxValue = 499
        Me.uneSDS_ZB_FIRMA.MinValue = 0
        Me.uneSDS_ZB_FIRMA.Name = "uneSDS_ZB_FIRMA"
        Me.uneSDS_ZB_FIRMA.Nullable = True
        Me.uneSDS_ZB_FIRMA.Size = New System.Drawing.Size(43, 21)
        Me.uneSDS_ZB_FIRMA.TabIndex = 0
        '
        'uneSDS_ZB_KRED
        '
        Me.uneSDS_ZB_KRED.FormatString = "0"
        Me.uneSDS_ZB_KRED.iBSAutoSelect = True
        Me.uneSDS_ZB_KRED.iBSFNr = 0
        Me.uneSDS_ZB_KRED.iBSMerkmal01 = Nothing
        Me.uneSDS_ZB_KRED.iBSMerkmal02 = Nothing
        Me.uneSDS_ZB_KRED.iBSPruefStatus = Nothing
        Me.uneSDS_ZB_KRED.iBSSMOD_ok = False
        Me.uneSDS_ZB_KRED.Location = New System.Drawing.Point(252, 78)
        Me.uneSDS_ZB_KRED.MaskInput = "nnn"
        Me.uneSDS_ZB_KRED.MaxValue = 750
        Me.uneSDS_ZB_KRED.MinValue = 0
        Me.uneSDS_ZB_KRED.Name = "uneSDS_ZB_KRED"
        Me.uneSDS_ZB_KRED.Nullable = True
        Me.uneSDS_ZB_KRED.Size = New System.Drawing.Size(43, 21)
        Me.uneSDS_ZB_KRED.TabIndex = 2
        '
        'IBSLabel82
        '
        Me.IBSLabel82.AutoSize = True
        Me.IBSLabel82.iBSMerkmal01 = Nothing
        Me.IBSLabel82.iBSMerkmal02 = Nothing
        Me.IBSLabel82.Location = New System.Drawing.Point(9, 82)
        Me.IBSLabel82.Name = "IBSLabel82"
        Me.IBSLabel82.Size = New System.Drawing.Size(159, 13)
        Me.IBSLabel82.TabIndex = 18
        Me.IBSLabel82.Text = "SDS-Id Zusatzfeld für Kreditoren"
        '
        'uneSDS_ZB_DEB
        '
        Me.uneSDS_ZB_DEB.FormatString = "0"
        Me.uneSDS_ZB_DEB.iBSAutoSelect = True
        Me.uneSDS_ZB_DEB.iBSFNr = 0
        Me.uneSDS_ZB_DEB.iBSMerkmal01 = Nothing
        Me.uneSDS_ZB_DEB.iBSMerkmal02 = Nothing
        Me.uneSDS_ZB_DEB.iBSPruefStatus = Nothing
        Me.uneSDS_ZB_DEB.iBSSMOD_ok = False
        Me.uneSDS_ZB_DEB.Location = New System.Drawing.Point(252, 51)
        Me.uneSDS_ZB_DEB.MaskInput = "nnn"
        Me.uneSDS_ZB_DEB.MaxValue = 750
        Me.uneSDS_ZB_DEB.MinValue = 0
        Me.uneSDS_ZB_DEB.Name = "uneSDS_ZB_DEB"
        Me.uneSDS_ZB_DEB.Nullable = True
        Me.uneSDS_ZB_DEB.Size = New System.Drawing.Size(43, 21)
        Me.uneSDS_ZB_DEB.TabIndex = 1
        '
        'lblSDS_ID_ZUSATZ
        '
        Me.lblSDS_ID_ZUSATZ.AutoSize = True
        Me.lblSDS_ID_ZUSATZ.iBSMerkmal01 = Nothing
        Me.lblSDS_ID_ZUSATZ.iBSMerkmal02 = Nothing
        Me.lblSDS_ID_ZUSATZ.Location = New System.Drawing.Point(9, 55)
        Me.lblSDS_ID_ZUSATZ.Name = "lblSDS_ID_ZUSATZ"
        Me.lblSDS_ID_ZUSATZ.Size = New System.Drawing.Size(157, 13)
        Me.lblSDS_ID_ZUSATZ.TabIndex = 16
        Me.lblSDS_ID_ZUSATZ.Text = "SDS-Id Zusatzfeld für Debitoren"
        '
        'IBSLabel81
        '
        Me.IBSLabel81.AutoSize = True
        Me.IBSLabel81.iBSMerkmal01 = Nothing
        Me.IBSLabel81.iBSMerkmal02 = Nothing
        Me.IBSLabel81.Location = New System.Drawing.Point(9, 28)
        Me.IBSLabel81.Name = "IBSLabel81"
        Me.IBSLabel81.Size = New System.Drawing.Size(103, 13)
        Me.IBSLabel81.TabIndex = 8
        Me.IBSLabel81.Text = "übergeben bei Firma"
        '
        'uchkSDS_DebKred2SDS
        '
        Me.uchkSDS_DebKred2SDS.Location = New System.Drawing.Point(14, 125)
        Me.uchkSDS_DebKred2SDS.Name = "uchkSDS_DebKred2SDS"
        Me.uchkSDS_DebKred2SDS.Size = New System.Drawing.Size(447, 20)
        Me.uchkSDS_DebKred2SDS.TabIndex = 2
        Me.uchkSDS_DebKred2SDS.Text = "Debitoren/Kreditoren bei Anlage an SDS übertragen (ab SDS-API-Build 20190718)"
        '
        'IBSLabel56
        '
        Me.IBSLabel56.AutoSize = True
        Me.IBSLabel56.iBSMerkmal01 = Nothing
        Me.IBSLabel56.iBSMerkmal02 = Nothing
        Me.IBSLabel56.Location = New System.Drawing.Point(397, 373)
        Me.IBSLabel56.Name = "IBSLabel56"
        Me.IBSLabel56.Size = New System.Drawing.Size(77, 13)
        Me.IBSLabel56.TabIndex = 28
        Me.IBSLabel56.Text = "(leer = *IBSSB)"
        '
        'uteSDS_SB_KENNWORT
        '
        Me.uteSDS_SB_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_SB_KENNWORT.iBSFNr = 0
        Me.uteSDS_SB_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_SB_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_SB_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_SB_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_SB_KENNWORT.Location = New System.Drawing.Point(255, 369)
        Me.uteSDS_SB_KENNWORT.MaxLength = 30
        Me.uteSDS_SB_KENNWORT.Name = "uteSDS_SB_KENNWORT"
        Me.uteSDS_SB_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_SB_KENNWORT.TabIndex = 10
        '
        'IBSLabel57
        '
        Me.IBSLabel57.AutoSize = True
        Me.IBSLabel57.iBSMerkmal01 = Nothing
        Me.IBSLabel57.iBSMerkmal02 = Nothing
        Me.IBSLabel57.Location = New System.Drawing.Point(11, 373)
        Me.IBSLabel57.Name = "IBSLabel57"
        Me.IBSLabel57.Size = New System.Drawing.Size(221, 13)
        Me.IBSLabel57.TabIndex = 27
        Me.IBSLabel57.Text = "SDS-Kennwort für Sonstige Bescheinigungen"
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.uosSDS_KleinGross)
        Me.GroupBox9.Controls.Add(Me.IBSLabel54)
        Me.GroupBox9.Controls.Add(Me.IBSLabel53)
        Me.GroupBox9.Controls.Add(Me.uteSDS_Praefix)
        Me.GroupBox9.Controls.Add(Me.IBSLabel52)
        Me.GroupBox9.Controls.Add(Me.uteSDS_Passwort)
        Me.GroupBox9.Controls.Add(Me.IBSLabel51)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 595)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(882, 130)
        Me.GroupBox9.TabIndex = 13
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Direktzugriff auf SDS-Daten"
        '
        'uosSDS_KleinGross
        '
        Me.uosSDS_KleinGross.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosSDS_KleinGross.iBSHilfe_Einsprung = Nothing
        Me.uosSDS_KleinGross.iBSMerkmal01 = Nothing
        Me.uosSDS_KleinGross.iBSMerkmal02 = Nothing
        ValueListItem29.DataValue = "KLEIN"
        ValueListItem29.DisplayText = "Kleinschrift"
        ValueListItem30.DataValue = "GROSS"
        ValueListItem30.DisplayText = "Großschrift"
        Me.uosSDS_KleinGross.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem29, ValueListItem30})
        Me.uosSDS_KleinGross.ItemSpacingHorizontal = 10
        Me.uosSDS_KleinGross.ItemSpacingVertical = 5
        Me.uosSDS_KleinGross.Location = New System.Drawing.Point(252, 80)
        Me.uosSDS_KleinGross.Name = "uosSDS_KleinGross"
        Me.uosSDS_KleinGross.Size = New System.Drawing.Size(341, 21)
        Me.uosSDS_KleinGross.TabIndex = 2
        '
        'IBSLabel54
        '
        Me.IBSLabel54.AutoSize = True
        Me.IBSLabel54.iBSMerkmal01 = Nothing
        Me.IBSLabel54.iBSMerkmal02 = Nothing
        Me.IBSLabel54.Location = New System.Drawing.Point(6, 82)
        Me.IBSLabel54.Name = "IBSLabel54"
        Me.IBSLabel54.Size = New System.Drawing.Size(229, 13)
        Me.IBSLabel54.TabIndex = 31
        Me.IBSLabel54.Text = "Tabellen- und Spaltennamen bei SQL-Server in"
        '
        'IBSLabel53
        '
        Me.IBSLabel53.AutoSize = True
        Me.IBSLabel53.iBSMerkmal01 = Nothing
        Me.IBSLabel53.iBSMerkmal02 = Nothing
        Me.IBSLabel53.Location = New System.Drawing.Point(394, 57)
        Me.IBSLabel53.Name = "IBSLabel53"
        Me.IBSLabel53.Size = New System.Drawing.Size(72, 13)
        Me.IBSLabel53.TabIndex = 30
        Me.IBSLabel53.Text = "(z.B. sds.sds.)"
        '
        'uteSDS_Praefix
        '
        Me.uteSDS_Praefix.iBSAutoSelect = False
        Me.uteSDS_Praefix.iBSFNr = 0
        Me.uteSDS_Praefix.iBSMerkmal01 = Nothing
        Me.uteSDS_Praefix.iBSMerkmal02 = Nothing
        Me.uteSDS_Praefix.iBSPruefStatus = Nothing
        Me.uteSDS_Praefix.iBSSMOD_ok = False
        Me.uteSDS_Praefix.Location = New System.Drawing.Point(252, 53)
        Me.uteSDS_Praefix.MaxLength = 30
        Me.uteSDS_Praefix.Name = "uteSDS_Praefix"
        Me.uteSDS_Praefix.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_Praefix.TabIndex = 1
        '
        'IBSLabel52
        '
        Me.IBSLabel52.AutoSize = True
        Me.IBSLabel52.iBSMerkmal01 = Nothing
        Me.IBSLabel52.iBSMerkmal02 = Nothing
        Me.IBSLabel52.Location = New System.Drawing.Point(8, 57)
        Me.IBSLabel52.Name = "IBSLabel52"
        Me.IBSLabel52.Size = New System.Drawing.Size(171, 13)
        Me.IBSLabel52.TabIndex = 28
        Me.IBSLabel52.Text = "Präfix SDS-Tabelle bei SQL-Server"
        '
        'uteSDS_Passwort
        '
        Me.uteSDS_Passwort.iBSAutoSelect = False
        Me.uteSDS_Passwort.iBSFNr = 0
        Me.uteSDS_Passwort.iBSMerkmal01 = Nothing
        Me.uteSDS_Passwort.iBSMerkmal02 = Nothing
        Me.uteSDS_Passwort.iBSPruefStatus = Nothing
        Me.uteSDS_Passwort.iBSSMOD_ok = False
        Me.uteSDS_Passwort.Location = New System.Drawing.Point(252, 26)
        Me.uteSDS_Passwort.MaxLength = 14
        Me.uteSDS_Passwort.Name = "uteSDS_Passwort"
        Me.uteSDS_Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteSDS_Passwort.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_Passwort.TabIndex = 0
        '
        'IBSLabel51
        '
        Me.IBSLabel51.AutoSize = True
        Me.IBSLabel51.iBSMerkmal01 = Nothing
        Me.IBSLabel51.iBSMerkmal02 = Nothing
        Me.IBSLabel51.Location = New System.Drawing.Point(8, 30)
        Me.IBSLabel51.Name = "IBSLabel51"
        Me.IBSLabel51.Size = New System.Drawing.Size(145, 13)
        Me.IBSLabel51.TabIndex = 26
        Me.IBSLabel51.Text = "Passwort des SDS-Benutzers"
        '
        'IBSLabel30
        '
        Me.IBSLabel30.AutoSize = True
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(397, 319)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(119, 13)
        Me.IBSLabel30.TabIndex = 24
        Me.IBSLabel30.Text = "(leer = *IBSMAHNUNG)"
        '
        'uteSDS_MAHNUNG_KENNWORT
        '
        Me.uteSDS_MAHNUNG_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_MAHNUNG_KENNWORT.iBSFNr = 0
        Me.uteSDS_MAHNUNG_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_MAHNUNG_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_MAHNUNG_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_MAHNUNG_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_MAHNUNG_KENNWORT.Location = New System.Drawing.Point(255, 315)
        Me.uteSDS_MAHNUNG_KENNWORT.MaxLength = 30
        Me.uteSDS_MAHNUNG_KENNWORT.Name = "uteSDS_MAHNUNG_KENNWORT"
        Me.uteSDS_MAHNUNG_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_MAHNUNG_KENNWORT.TabIndex = 8
        '
        'IBSLabel31
        '
        Me.IBSLabel31.AutoSize = True
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(11, 319)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(175, 13)
        Me.IBSLabel31.TabIndex = 23
        Me.IBSLabel31.Text = "SDS-Kennwort für Zahlungsverkehr"
        '
        'IBSLabel28
        '
        Me.IBSLabel28.AutoSize = True
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(397, 292)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(77, 13)
        Me.IBSLabel28.TabIndex = 21
        Me.IBSLabel28.Text = "(leer = *IBSZV)"
        '
        'uteSDS_ZV_KENNWORT
        '
        Me.uteSDS_ZV_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_ZV_KENNWORT.iBSFNr = 0
        Me.uteSDS_ZV_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_ZV_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_ZV_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_ZV_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_ZV_KENNWORT.Location = New System.Drawing.Point(255, 288)
        Me.uteSDS_ZV_KENNWORT.MaxLength = 30
        Me.uteSDS_ZV_KENNWORT.Name = "uteSDS_ZV_KENNWORT"
        Me.uteSDS_ZV_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_ZV_KENNWORT.TabIndex = 7
        '
        'IBSLabel29
        '
        Me.IBSLabel29.AutoSize = True
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(11, 292)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(175, 13)
        Me.IBSLabel29.TabIndex = 20
        Me.IBSLabel29.Text = "SDS-Kennwort für Zahlungsverkehr"
        '
        'IBSLabel26
        '
        Me.IBSLabel26.AutoSize = True
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(397, 427)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(119, 13)
        Me.IBSLabel26.TabIndex = 18
        Me.IBSLabel26.Text = "(leer = *BÜRGSCHAFT)"
        '
        'uteSDS_BV_KENNWORT
        '
        Me.uteSDS_BV_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_BV_KENNWORT.iBSFNr = 0
        Me.uteSDS_BV_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_BV_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_BV_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_BV_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_BV_KENNWORT.Location = New System.Drawing.Point(255, 423)
        Me.uteSDS_BV_KENNWORT.MaxLength = 30
        Me.uteSDS_BV_KENNWORT.Name = "uteSDS_BV_KENNWORT"
        Me.uteSDS_BV_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_BV_KENNWORT.TabIndex = 12
        '
        'IBSLabel27
        '
        Me.IBSLabel27.AutoSize = True
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(11, 427)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(158, 13)
        Me.IBSLabel27.TabIndex = 16
        Me.IBSLabel27.Text = "SDS-Kennwort für Bürgschaften"
        '
        'IBSLabel24
        '
        Me.IBSLabel24.AutoSize = True
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(397, 346)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel24.TabIndex = 15
        Me.IBSLabel24.Text = "(leer = *IBSFSB)"
        '
        'uteSDS_FSB_KENNWORT
        '
        Me.uteSDS_FSB_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_FSB_KENNWORT.iBSFNr = 0
        Me.uteSDS_FSB_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_FSB_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_FSB_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_FSB_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_FSB_KENNWORT.Location = New System.Drawing.Point(255, 342)
        Me.uteSDS_FSB_KENNWORT.MaxLength = 30
        Me.uteSDS_FSB_KENNWORT.Name = "uteSDS_FSB_KENNWORT"
        Me.uteSDS_FSB_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_FSB_KENNWORT.TabIndex = 9
        '
        'IBSLabel25
        '
        Me.IBSLabel25.AutoSize = True
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(11, 346)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(234, 13)
        Me.IBSLabel25.TabIndex = 13
        Me.IBSLabel25.Text = "SDS-Kennwort für Freistellungsbescheinigungen"
        '
        'uchkSDS_JedeAdresse
        '
        Me.uchkSDS_JedeAdresse.Location = New System.Drawing.Point(34, 90)
        Me.uchkSDS_JedeAdresse.Name = "uchkSDS_JedeAdresse"
        Me.uchkSDS_JedeAdresse.Size = New System.Drawing.Size(178, 20)
        Me.uchkSDS_JedeAdresse.TabIndex = 1
        Me.uchkSDS_JedeAdresse.Text = "jede Adresse abgleichen"
        '
        'uteSDS_NACHRICHT_KENNWORT
        '
        Me.uteSDS_NACHRICHT_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_NACHRICHT_KENNWORT.iBSFNr = 0
        Me.uteSDS_NACHRICHT_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_NACHRICHT_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_NACHRICHT_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_NACHRICHT_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_NACHRICHT_KENNWORT.Location = New System.Drawing.Point(255, 396)
        Me.uteSDS_NACHRICHT_KENNWORT.MaxLength = 30
        Me.uteSDS_NACHRICHT_KENNWORT.Name = "uteSDS_NACHRICHT_KENNWORT"
        Me.uteSDS_NACHRICHT_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_NACHRICHT_KENNWORT.TabIndex = 11
        '
        'IBSLabel21
        '
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(11, 400)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(238, 13)
        Me.IBSLabel21.TabIndex = 10
        Me.IBSLabel21.Text = "SDS-Kennwort für Nachrichten ohne Dokumente"
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(397, 265)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel16.TabIndex = 9
        Me.IBSLabel16.Text = "(leer = *RECHNUNG)"
        '
        'uteSDS_RG_KENNWORT
        '
        Me.uteSDS_RG_KENNWORT.iBSAutoSelect = False
        Me.uteSDS_RG_KENNWORT.iBSFNr = 0
        Me.uteSDS_RG_KENNWORT.iBSMerkmal01 = Nothing
        Me.uteSDS_RG_KENNWORT.iBSMerkmal02 = Nothing
        Me.uteSDS_RG_KENNWORT.iBSPruefStatus = Nothing
        Me.uteSDS_RG_KENNWORT.iBSSMOD_ok = False
        Me.uteSDS_RG_KENNWORT.Location = New System.Drawing.Point(255, 261)
        Me.uteSDS_RG_KENNWORT.MaxLength = 30
    End Sub

End Class
