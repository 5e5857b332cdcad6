Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
        Me.tsm_KASKT015.ToolTipText = "Verwaltung der Kataloge"
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(314, 6)
        Me.tsm_KASMA020.Name = "tsm_KASMA020"
        Me.tsm_KASMA020.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASMA020.Text = "020 &Material"
        Me.tsm_KASMA020.ToolTipText = "Verwaltung Material, Artikel nach Katalogen"
        Me.tsm_KASGE022.Name = "tsm_KASGE022"
        Me.tsm_KASGE022.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASGE022.Text = "022 &Geräte"
        Me.tsm_KASGE022.ToolTipText = "Verwaltung von Geräten"
        Me.tsm_KASLO024.Name = "tsm_KASLO024"
        Me.tsm_KASLO024.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASLO024.Text = "024 &Lohnansätze"
        Me.tsm_KASLO024.ToolTipText = "Verwaltung von Lohnansätzen"
        Me.tsm_KASSM025.Name = "tsm_KASSM025"
        Me.tsm_KASSM025.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASSM025.Text = "025 Stammdaten&masken"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(314, 6)
        Me.tsm_KASTL030.Name = "tsm_KASTL030"
        Me.tsm_KASTL030.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASTL030.Text = "030 Stamm&teilleistungen"
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(314, 6)
        Me.tsm_KASFO080.Name = "tsm_KASFO080"
        Me.tsm_KASFO080.Size = New System.Drawing.Size(317, 22)
        Me.tsm_KASFO080.Text = "080 &Formelbausteine"
        Me.tsm_KASFO080.ToolTipText = "Verwaltung von Formeln"
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(314, 6)
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_DAT
        '
        Me.tsm_DAT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator140, Me.tsm_KABAR700, Me.ToolStripSeparator79, Me.tsm_KABRA710, Me.ToolStripSeparator37, Me.tsm_KABDT111, Me.tsm_KABEU111, Me.ToolStripSeparator42, Me.tsm_KABA8730, Me.ToolStripSeparator81, Me.tsm_KABIE790, Me.tsm_KABUB7951, Me.ToolStripSeparator157})
        Me.tsm_DAT.Name = "tsm_DAT"
        Me.tsm_DAT.Size = New System.Drawing.Size(202, 22)
        Me.tsm_DAT.Text = "Datenau&stausch"
        Me.tsm_DAT.ToolTipText = "Archivierung, Rearchivierung, GAEB..."
        '
        'ToolStripSeparator140
        '
        Me.ToolStripSeparator140.Name = "ToolStripSeparator140"
        Me.ToolStripSeparator140.Size = New System.Drawing.Size(389, 6)
        '
        'tsm_KABAR700
        '
        Me.tsm_KABAR700.Image = CType(resources.GetObject("tsm_KABAR700.Image"), System.Drawing.Image)
        Me.tsm_KABAR700.Name = "tsm_KABAR700"
        Me.tsm_KABAR700.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABAR700.Text = "700 Projekt &AR chivierung [Optional: Löschen von Projekten]"
        Me.tsm_KABAR700.ToolTipText = "Archivierung von Projekten [+optionales Löschen der archivierten Projekte]"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(389, 6)
        '
        'tsm_KABRA710
        '
        Me.tsm_KABRA710.Image = CType(resources.GetObject("tsm_KABRA710.Image"), System.Drawing.Image)
        Me.tsm_KABRA710.Name = "tsm_KABRA710"
        Me.tsm_KABRA710.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABRA710.Text = "710 Projekt &REAR chivierung"
        Me.tsm_KABRA710.ToolTipText = "Rearchivierung eines kompletten Projektes oder teilweise"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(389, 6)
        '
        'tsm_KABDT111
        '
        Me.tsm_KABDT111.Image = CType(resources.GetObject("tsm_KABDT111.Image"), System.Drawing.Image)
        Me.tsm_KABDT111.Name = "tsm_KABDT111"
        Me.tsm_KABDT111.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABDT111.Text = "720 Datenimport &GAEB"
        Me.tsm_KABDT111.ToolTipText = "Einlesen von GAEB Datenarten DA81, DA83, DA86."
        '
        'tsm_KABEU111
        '
        Me.tsm_KABEU111.Image = CType(resources.GetObject("tsm_KABEU111.Image"), System.Drawing.Image)
        Me.tsm_KABEU111.Name = "tsm_KABEU111"
        Me.tsm_KABEU111.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABEU111.Text = "722 Datenimport &Excel"
        Me.tsm_KABEU111.ToolTipText = "Einlesen von Exceldateien."
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(389, 6)
        '
        'tsm_KABA8730
        '
        Me.tsm_KABA8730.Image = CType(resources.GetObject("tsm_KABA8730.Image"), System.Drawing.Image)
        Me.tsm_KABA8730.Name = "tsm_KABA8730"
        Me.tsm_KABA8730.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABA8730.Text = "730 Datene&xport GAEB"
        Me.tsm_KABA8730.ToolTipText = "Auslesen von LV's [Datenarten: 81, 83, 84,86 und DA11 - Mengenermittlung]."
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(389, 6)
        '
        'tsm_KABIE790
        '
        Me.tsm_KABIE790.Image = CType(resources.GetObject("tsm_KABIE790.Image"), System.Drawing.Image)
        Me.tsm_KABIE790.Name = "tsm_KABIE790"
        Me.tsm_KABIE790.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABIE790.Text = "790 Stammdaten Export+Import"
        Me.tsm_KABIE790.ToolTipText = "Export und Import von Stammdaten."
        '
        'tsm_KABUB7951
        '
        Me.tsm_KABUB7951.Name = "tsm_KABUB7951"
        Me.tsm_KABUB7951.Size = New System.Drawing.Size(392, 22)
        Me.tsm_KABUB7951.Text = "795 Sollkosten-->Controlling"
        Me.tsm_KABUB7951.ToolTipText = "Übergabe der Sollkosten an das Controlling."
        '
        'ToolStripSeparator157
        '
        Me.ToolStripSeparator157.Name = "ToolStripSeparator157"
        Me.ToolStripSeparator157.Size = New System.Drawing.Size(389, 6)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_EIN
        '
        Me.tsm_EIN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator146, Me.tsm_KADFA900, Me.tsm_KADGL920, Me.tsm_KADPP995, Me.tsm_FTP, Me.ToolStripSeparator46, Me.tsm_GLTRANSLATE, Me.ToolStripSeparator61, Me.tsm_GLBENUTZER, Me.ToolStripSeparator60, Me.tsm_GLFIRMA, Me.ToolStripSeparator82, Me.tsm_FISteuerschluessel, Me.tsm_FIZahlungsbed, Me.tsm_FIBanken, Me.ToolStripSeparator59, Me.tsm_GLKUNDENKUERZEL, Me.tsm_GLLIZENZ, Me.tsm_GLEINSTELLUNGEN})
        Me.tsm_EIN.Name = "tsm_EIN"
        Me.tsm_EIN.Size = New System.Drawing.Size(202, 22)
        Me.tsm_EIN.Text = "&Einstellungen"
        Me.tsm_EIN.ToolTipText = "Globale und Benutzereinstellungen"
        '
        'ToolStripSeparator146
        '
        Me.ToolStripSeparator146.Name = "ToolStripSeparator146"
        Me.ToolStripSeparator146.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_KADFA900
        '
        Me.tsm_KADFA900.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator155, Me.tscb_HEADER, Me.tscb_F7, Me.tscb_F8, Me.tscb_WIF, Me.ToolStripSeparator20, Me.tsm_SCHRIST, Me.ToolStripSeparator97, Me.tsm_TON, Me.ToolStripSeparator218, Me.tsm_FTA, Me.ToolStripSeparator96})
        Me.tsm_KADFA900.Name = "tsm_KADFA900"
        Me.tsm_KADFA900.Size = New System.Drawing.Size(212, 22)
        Me.tsm_KADFA900.Text = "900 Benutzereinstellungen"
        '
        'ToolStripSeparator155
        '
        Me.ToolStripSeparator155.Name = "ToolStripSeparator155"
        Me.ToolStripSeparator155.Size = New System.Drawing.Size(257, 6)
        '
        'tscb_HEADER
        '
        Me.tscb_HEADER.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tscb_HEADER.Items.AddRange(New Object() {"CornflowerBlue", "Firebrick", "FloralWhite", "Goldenrod", "Honeydew", "LemonChiffon", "LightBlue", "LightCoral", "LightCyan", "LightGoldenrodYellow", "LightGray", "LightGreen", "LightPink", "LightSalmon", "LightSlateGray", "LightYellow", "MintCream", "PeachPuff", "Standard", "WhiteSmoke"})
        Me.tscb_HEADER.Name = "tscb_HEADER"
        Me.tscb_HEADER.Size = New System.Drawing.Size(200, 16)
        Me.tscb_HEADER.Sorted = True
        Me.tscb_HEADER.Text = "GRID"
        Me.tscb_HEADER.ToolTipText = "Hintergrundfarbe der Spaltenüberschriften (der Grids) und Maskentextoptionen"
        '
        'tscb_F7
        '
        Me.tscb_F7.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tscb_F7.Items.AddRange(New Object() {"Firebrick", "Honeydew", "LightCoral", "LightCyan", "LightGray", "LightPink", "LightSalmon", "MintCream", "Standard"})
        Me.tscb_F7.Name = "tscb_F7"
        Me.tscb_F7.Size = New System.Drawing.Size(200, 16)
        Me.tscb_F7.Sorted = True
        Me.tscb_F7.Text = "F7"
        Me.tscb_F7.ToolTipText = "Hintergrundfarbe beim Auslösen mit F7"
        '
        'tscb_F8
        '
        Me.tscb_F8.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tscb_F8.Items.AddRange(New Object() {"Blue", "Gray", "Green", "Honeydew", "LightBlue", "LightGray", "LightGreen", "LightSeaGreen", "LightYellow", "MintCream", "Standard", "Yellow"})
        Me.tscb_F8.Name = "tscb_F8"
        Me.tscb_F8.Size = New System.Drawing.Size(200, 16)
        Me.tscb_F8.Sorted = True
        Me.tscb_F8.Text = "F8"
        Me.tscb_F8.ToolTipText = "Hintergrundfarbe beim Auslösen mit F8"
        '
        'tscb_WIF
        '
        Me.tscb_WIF.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tscb_WIF.Items.AddRange(New Object() {"Blue", "Gray", "Green", "Honeydew", "LightBlue", "LightCoral", "LightGray", "LightGreen", "LightSeaGreen", "LightYellow", "MintCream", "Standard", "Yellow"})
        Me.tscb_WIF.Name = "tscb_WIF"
        Me.tscb_WIF.Size = New System.Drawing.Size(200, 16)
        Me.tscb_WIF.Sorted = True
        Me.tscb_WIF.Text = "WIF"
        Me.tscb_WIF.ToolTipText = "Hintergrundfarbe der selbst definierten 'wichtigen' Felder."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(260, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke bevorzugen"
        Me.tsm_SCHRIST.ToolTipText = "Fettschrift (der Maskentexte) Ein/Aus."
        '
        'ToolStripSeparator97
        '
        Me.ToolStripSeparator97.Name = "ToolStripSeparator97"
        Me.ToolStripSeparator97.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_TON
        '
        Me.tsm_TON.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator150, Me.tsm_TON_LOGIN, Me.ToolStripSeparator152, Me.tsm_TON_ENDE, Me.tsm_TON_PROFAV, Me.ToolStripSeparator151})
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(260, 22)
        Me.tsm_TON.Text = "Ton"
        Me.tsm_TON.ToolTipText = "Audiosignale bei bestimmten Aktionen definieren"
        '
        'ToolStripSeparator150
        '
        Me.ToolStripSeparator150.Name = "ToolStripSeparator150"
        Me.ToolStripSeparator150.Size = New System.Drawing.Size(232, 6)
        '
        'tsm_TON_LOGIN
        '
        Me.tsm_TON_LOGIN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator209, Me.tsm_TON_LOGIN_T00, Me.ToolStripSeparator223, Me.tsm_TON_LOGIN_T01, Me.tsm_TON_LOGIN_T02, Me.tsm_TON_LOGIN_T03, Me.tsm_TON_LOGIN_T04, Me.tsm_TON_LOGIN_T05, Me.tsm_TON_LOGIN_T06, Me.tsm_TON_LOGIN_T07, Me.tsm_TON_LOGIN_T08, Me.tsm_TON_LOGIN_T09, Me.tsm_TON_LOGIN_T10, Me.tsm_TON_LOGIN_T11, Me.ToolStripSeparator211})
        Me.tsm_TON_LOGIN.Name = "tsm_TON_LOGIN"
        Me.tsm_TON_LOGIN.Size = New System.Drawing.Size(235, 22)
        Me.tsm_TON_LOGIN.Text = "Start der Bauauftragsrechnung"
        '
        'ToolStripSeparator209
        '
        Me.ToolStripSeparator209.Name = "ToolStripSeparator209"
        Me.ToolStripSeparator209.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_LOGIN_T00
        '
        Me.tsm_TON_LOGIN_T00.CheckOnClick = True
        Me.tsm_TON_LOGIN_T00.Name = "tsm_TON_LOGIN_T00"
        Me.tsm_TON_LOGIN_T00.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T00.Text = "Kein Ton"
        '
        'ToolStripSeparator223
        '
        Me.ToolStripSeparator223.Name = "ToolStripSeparator223"
        Me.ToolStripSeparator223.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_LOGIN_T01
        '
        Me.tsm_TON_LOGIN_T01.CheckOnClick = True
        Me.tsm_TON_LOGIN_T01.Name = "tsm_TON_LOGIN_T01"
        Me.tsm_TON_LOGIN_T01.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T01.Text = "Ffffft"
        '
        'tsm_TON_LOGIN_T02
        '
        Me.tsm_TON_LOGIN_T02.CheckOnClick = True
        Me.tsm_TON_LOGIN_T02.Name = "tsm_TON_LOGIN_T02"
        Me.tsm_TON_LOGIN_T02.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T02.Text = "Tür"
        '
        'tsm_TON_LOGIN_T03
        '
        Me.tsm_TON_LOGIN_T03.CheckOnClick = True
        Me.tsm_TON_LOGIN_T03.Name = "tsm_TON_LOGIN_T03"
        Me.tsm_TON_LOGIN_T03.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T03.Text = "Brunnen"
        '
        'tsm_TON_LOGIN_T04
        '
        Me.tsm_TON_LOGIN_T04.CheckOnClick = True
        Me.tsm_TON_LOGIN_T04.Name = "tsm_TON_LOGIN_T04"
        Me.tsm_TON_LOGIN_T04.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T04.Text = "Plop"
        '
        'tsm_TON_LOGIN_T05
        '
        Me.tsm_TON_LOGIN_T05.CheckOnClick = True
        Me.tsm_TON_LOGIN_T05.Name = "tsm_TON_LOGIN_T05"
        Me.tsm_TON_LOGIN_T05.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T05.Text = "Messer"
        '
        'tsm_TON_LOGIN_T06
        '
        Me.tsm_TON_LOGIN_T06.CheckOnClick = True
        Me.tsm_TON_LOGIN_T06.Name = "tsm_TON_LOGIN_T06"
        Me.tsm_TON_LOGIN_T06.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T06.Text = "Gewehr"
        '
        'tsm_TON_LOGIN_T07
        '
        Me.tsm_TON_LOGIN_T07.CheckOnClick = True
        Me.tsm_TON_LOGIN_T07.Name = "tsm_TON_LOGIN_T07"
        Me.tsm_TON_LOGIN_T07.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T07.Text = "Wusch"
        '
        'tsm_TON_LOGIN_T08
        '
        Me.tsm_TON_LOGIN_T08.CheckOnClick = True
        Me.tsm_TON_LOGIN_T08.Name = "tsm_TON_LOGIN_T08"
        Me.tsm_TON_LOGIN_T08.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T08.Text = "Suup"
        '
        'tsm_TON_LOGIN_T09
        '
        Me.tsm_TON_LOGIN_T09.CheckOnClick = True
        Me.tsm_TON_LOGIN_T09.Name = "tsm_TON_LOGIN_T09"
        Me.tsm_TON_LOGIN_T09.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T09.Text = "Kling"
        '
        'tsm_TON_LOGIN_T10
        '
        Me.tsm_TON_LOGIN_T10.CheckOnClick = True
        Me.tsm_TON_LOGIN_T10.Name = "tsm_TON_LOGIN_T10"
        Me.tsm_TON_LOGIN_T10.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T10.Text = "TickTack"
        '
        'tsm_TON_LOGIN_T11
        '
        Me.tsm_TON_LOGIN_T11.CheckOnClick = True
        Me.tsm_TON_LOGIN_T11.Name = "tsm_TON_LOGIN_T11"
        Me.tsm_TON_LOGIN_T11.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_LOGIN_T11.Text = "Blubbern"
        '
        'ToolStripSeparator211
        '
        Me.ToolStripSeparator211.Name = "ToolStripSeparator211"
        Me.ToolStripSeparator211.Size = New System.Drawing.Size(119, 6)
        '
        'ToolStripSeparator152
        '
        Me.ToolStripSeparator152.Name = "ToolStripSeparator152"
        Me.ToolStripSeparator152.Size = New System.Drawing.Size(232, 6)
        '
        'tsm_TON_ENDE
        '
        Me.tsm_TON_ENDE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator212, Me.tsm_TON_ENDE_T00, Me.ToolStripSeparator224, Me.tsm_TON_ENDE_T01, Me.tsm_TON_ENDE_T02, Me.tsm_TON_ENDE_T03, Me.tsm_TON_ENDE_T04, Me.tsm_TON_ENDE_T05, Me.tsm_TON_ENDE_T06, Me.tsm_TON_ENDE_T07, Me.tsm_TON_ENDE_T08, Me.tsm_TON_ENDE_T09, Me.tsm_TON_ENDE_T10, Me.tsm_TON_ENDE_T11, Me.tsm_TON_ENDE_T12, Me.ToolStripSeparator213})
        Me.tsm_TON_ENDE.Name = "tsm_TON_ENDE"
        Me.tsm_TON_ENDE.Size = New System.Drawing.Size(235, 22)
        Me.tsm_TON_ENDE.Text = "Programmende"
        '
        'ToolStripSeparator212
        '
        Me.ToolStripSeparator212.Name = "ToolStripSeparator212"
        Me.ToolStripSeparator212.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_ENDE_T00
        '
        Me.tsm_TON_ENDE_T00.CheckOnClick = True
        Me.tsm_TON_ENDE_T00.Name = "tsm_TON_ENDE_T00"
        Me.tsm_TON_ENDE_T00.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T00.Text = "Kein Ton"
        '
        'ToolStripSeparator224
        '
        Me.ToolStripSeparator224.Name = "ToolStripSeparator224"
        Me.ToolStripSeparator224.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_ENDE_T01
        '
        Me.tsm_TON_ENDE_T01.CheckOnClick = True
        Me.tsm_TON_ENDE_T01.Name = "tsm_TON_ENDE_T01"
        Me.tsm_TON_ENDE_T01.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T01.Text = "Ffffft"
        '
        'tsm_TON_ENDE_T02
        '
        Me.tsm_TON_ENDE_T02.CheckOnClick = True
        Me.tsm_TON_ENDE_T02.Name = "tsm_TON_ENDE_T02"
        Me.tsm_TON_ENDE_T02.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T02.Text = "Tür"
        '
        'tsm_TON_ENDE_T03
        '
        Me.tsm_TON_ENDE_T03.CheckOnClick = True
        Me.tsm_TON_ENDE_T03.Name = "tsm_TON_ENDE_T03"
        Me.tsm_TON_ENDE_T03.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T03.Text = "Brunnen"
        '
        'tsm_TON_ENDE_T04
        '
        Me.tsm_TON_ENDE_T04.CheckOnClick = True
        Me.tsm_TON_ENDE_T04.Name = "tsm_TON_ENDE_T04"
        Me.tsm_TON_ENDE_T04.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T04.Text = "Plop"
        '
        'tsm_TON_ENDE_T05
        '
        Me.tsm_TON_ENDE_T05.CheckOnClick = True
        Me.tsm_TON_ENDE_T05.Name = "tsm_TON_ENDE_T05"
        Me.tsm_TON_ENDE_T05.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T05.Text = "Messer"
        '
        'tsm_TON_ENDE_T06
        '
        Me.tsm_TON_ENDE_T06.CheckOnClick = True
        Me.tsm_TON_ENDE_T06.Name = "tsm_TON_ENDE_T06"
        Me.tsm_TON_ENDE_T06.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T06.Text = "Gewehr"
        '
        'tsm_TON_ENDE_T07
        '
        Me.tsm_TON_ENDE_T07.CheckOnClick = True
        Me.tsm_TON_ENDE_T07.Name = "tsm_TON_ENDE_T07"
        Me.tsm_TON_ENDE_T07.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T07.Text = "Wusch"
        '
        'tsm_TON_ENDE_T08
        '
        Me.tsm_TON_ENDE_T08.CheckOnClick = True
        Me.tsm_TON_ENDE_T08.Name = "tsm_TON_ENDE_T08"
        Me.tsm_TON_ENDE_T08.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T08.Text = "Suup"
        '
        'tsm_TON_ENDE_T09
        '
        Me.tsm_TON_ENDE_T09.CheckOnClick = True
        Me.tsm_TON_ENDE_T09.Name = "tsm_TON_ENDE_T09"
        Me.tsm_TON_ENDE_T09.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T09.Text = "Kling"
        '
        'tsm_TON_ENDE_T10
        '
        Me.tsm_TON_ENDE_T10.CheckOnClick = True
        Me.tsm_TON_ENDE_T10.Name = "tsm_TON_ENDE_T10"
        Me.tsm_TON_ENDE_T10.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T10.Text = "TickTack"
        '
        'tsm_TON_ENDE_T11
        '
        Me.tsm_TON_ENDE_T11.CheckOnClick = True
        Me.tsm_TON_ENDE_T11.Name = "tsm_TON_ENDE_T11"
        Me.tsm_TON_ENDE_T11.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T11.Text = "Blubbern"
        '
        'tsm_TON_ENDE_T12
        '
        Me.tsm_TON_ENDE_T12.CheckOnClick = True
        Me.tsm_TON_ENDE_T12.Name = "tsm_TON_ENDE_T12"
        Me.tsm_TON_ENDE_T12.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_ENDE_T12.Text = "Bombe"
        '
        'ToolStripSeparator213
        '
        Me.ToolStripSeparator213.Name = "ToolStripSeparator213"
        Me.ToolStripSeparator213.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_PROFAV
        '
        Me.tsm_TON_PROFAV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator214, Me.tsm_TON_PROFAV_T00, Me.ToolStripSeparator222, Me.tsm_TON_PROFAV_T01, Me.tsm_TON_PROFAV_T02, Me.tsm_TON_PROFAV_T03, Me.tsm_TON_PROFAV_T04, Me.tsm_TON_PROFAV_T05, Me.tsm_TON_PROFAV_T06, Me.tsm_TON_PROFAV_T07, Me.tsm_TON_PROFAV_T08, Me.tsm_TON_PROFAV_T09, Me.tsm_TON_PROFAV_T10, Me.tsm_TON_PROFAV_T11, Me.ToolStripSeparator215})
        Me.tsm_TON_PROFAV.Name = "tsm_TON_PROFAV"
        Me.tsm_TON_PROFAV.Size = New System.Drawing.Size(235, 22)
        Me.tsm_TON_PROFAV.Text = "Programmfavoriten"
        Me.tsm_TON_PROFAV.ToolTipText = "Favoriten"
        '
        'ToolStripSeparator214
        '
        Me.ToolStripSeparator214.Name = "ToolStripSeparator214"
        Me.ToolStripSeparator214.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_PROFAV_T00
        '
        Me.tsm_TON_PROFAV_T00.CheckOnClick = True
        Me.tsm_TON_PROFAV_T00.Name = "tsm_TON_PROFAV_T00"
        Me.tsm_TON_PROFAV_T00.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T00.Text = "Kein Ton"
        '
        'ToolStripSeparator222
        '
        Me.ToolStripSeparator222.Name = "ToolStripSeparator222"
        Me.ToolStripSeparator222.Size = New System.Drawing.Size(119, 6)
        '
        'tsm_TON_PROFAV_T01
        '
        Me.tsm_TON_PROFAV_T01.CheckOnClick = True
        Me.tsm_TON_PROFAV_T01.Name = "tsm_TON_PROFAV_T01"
        Me.tsm_TON_PROFAV_T01.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T01.Text = "Ffffft"
        '
        'tsm_TON_PROFAV_T02
        '
        Me.tsm_TON_PROFAV_T02.CheckOnClick = True
        Me.tsm_TON_PROFAV_T02.Name = "tsm_TON_PROFAV_T02"
        Me.tsm_TON_PROFAV_T02.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T02.Text = "Tür"
        '
        'tsm_TON_PROFAV_T03
        '
        Me.tsm_TON_PROFAV_T03.CheckOnClick = True
        Me.tsm_TON_PROFAV_T03.Name = "tsm_TON_PROFAV_T03"
        Me.tsm_TON_PROFAV_T03.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T03.Text = "Brunnen"
        '
        'tsm_TON_PROFAV_T04
        '
        Me.tsm_TON_PROFAV_T04.CheckOnClick = True
        Me.tsm_TON_PROFAV_T04.Name = "tsm_TON_PROFAV_T04"
        Me.tsm_TON_PROFAV_T04.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T04.Text = "Plop"
        '
        'tsm_TON_PROFAV_T05
        '
        Me.tsm_TON_PROFAV_T05.CheckOnClick = True
        Me.tsm_TON_PROFAV_T05.Name = "tsm_TON_PROFAV_T05"
        Me.tsm_TON_PROFAV_T05.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T05.Text = "Messer"
        '
        'tsm_TON_PROFAV_T06
        '
        Me.tsm_TON_PROFAV_T06.CheckOnClick = True
        Me.tsm_TON_PROFAV_T06.Name = "tsm_TON_PROFAV_T06"
        Me.tsm_TON_PROFAV_T06.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T06.Text = "Gewehr"
        '
        'tsm_TON_PROFAV_T07
        '
        Me.tsm_TON_PROFAV_T07.CheckOnClick = True
        Me.tsm_TON_PROFAV_T07.Name = "tsm_TON_PROFAV_T07"
        Me.tsm_TON_PROFAV_T07.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T07.Text = "Wusch"
        '
        'tsm_TON_PROFAV_T08
        '
        Me.tsm_TON_PROFAV_T08.CheckOnClick = True
        Me.tsm_TON_PROFAV_T08.Name = "tsm_TON_PROFAV_T08"
        Me.tsm_TON_PROFAV_T08.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T08.Text = "Suup"
        '
        'tsm_TON_PROFAV_T09
        '
        Me.tsm_TON_PROFAV_T09.CheckOnClick = True
        Me.tsm_TON_PROFAV_T09.Name = "tsm_TON_PROFAV_T09"
        Me.tsm_TON_PROFAV_T09.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T09.Text = "Kling"
        '
        'tsm_TON_PROFAV_T10
        '
        Me.tsm_TON_PROFAV_T10.CheckOnClick = True
        Me.tsm_TON_PROFAV_T10.Name = "tsm_TON_PROFAV_T10"
        Me.tsm_TON_PROFAV_T10.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T10.Text = "TickTack"
        '
        'tsm_TON_PROFAV_T11
        '
        Me.tsm_TON_PROFAV_T11.CheckOnClick = True
        Me.tsm_TON_PROFAV_T11.Name = "tsm_TON_PROFAV_T11"
        Me.tsm_TON_PROFAV_T11.Size = New System.Drawing.Size(122, 22)
        Me.tsm_TON_PROFAV_T11.Text = "Blubbern"
        '
        'ToolStripSeparator215
        '
        Me.ToolStripSeparator215.Name = "ToolStripSeparator215"
        Me.ToolStripSeparator215.Size = New System.Drawing.Size(119, 6)
        '
        'ToolStripSeparator151
        '
        Me.ToolStripSeparator151.Name = "ToolStripSeparator151"
        Me.ToolStripSeparator151.Size = New System.Drawing.Size(232, 6)
        '
        'ToolStripSeparator218
        '
        Me.ToolStripSeparator218.Name = "ToolStripSeparator218"
        Me.ToolStripSeparator218.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_FTA
        '
        Me.tsm_FTA.CheckOnClick = True
        Me.tsm_FTA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator220, Me.tsm_FTA_00, Me.tsm_FTA_01, Me.tsm_FTA_02, Me.tsm_FTA_03, Me.tsm_FTA_04, Me.tsm_FTA_05, Me.tsm_FTA_06, Me.tsm_FTA_07, Me.ToolStripSeparator221})
        Me.tsm_FTA.Name = "tsm_FTA"
        Me.tsm_FTA.Size = New System.Drawing.Size(260, 22)
        Me.tsm_FTA.Text = "Funktionstastenanimation"
        Me.tsm_FTA.ToolTipText = "Font der Funktionstasten beim Darüberfahren definieren."
        '
        'ToolStripSeparator220
        '
        Me.ToolStripSeparator220.Name = "ToolStripSeparator220"
        Me.ToolStripSeparator220.Size = New System.Drawing.Size(167, 6)
        '
        'tsm_FTA_00
        '
        Me.tsm_FTA_00.CheckOnClick = True
        Me.tsm_FTA_00.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_00.Name = "tsm_FTA_00"
        Me.tsm_FTA_00.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_00.Text = "Microsoft Sans Serif"
        '
        'tsm_FTA_01
        '
        Me.tsm_FTA_01.CheckOnClick = True
        Me.tsm_FTA_01.Font = New System.Drawing.Font("Broadway", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_01.Name = "tsm_FTA_01"
        Me.tsm_FTA_01.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_01.Text = "Broadway"
        '
        'tsm_FTA_02
        '
        Me.tsm_FTA_02.CheckOnClick = True
        Me.tsm_FTA_02.Font = New System.Drawing.Font("Comic Sans MS", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_02.Name = "tsm_FTA_02"
        Me.tsm_FTA_02.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_02.Text = "Comic Sans MS"
        '
        'tsm_FTA_03
        '
        Me.tsm_FTA_03.CheckOnClick = True
        Me.tsm_FTA_03.Font = New System.Drawing.Font("Old English Text MT", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_03.Name = "tsm_FTA_03"
        Me.tsm_FTA_03.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_03.Text = "Old English Text MT"
        '
        'tsm_FTA_04
        '
        Me.tsm_FTA_04.CheckOnClick = True
        Me.tsm_FTA_04.Font = New System.Drawing.Font("Forte", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_04.Name = "tsm_FTA_04"
        Me.tsm_FTA_04.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_04.Text = "Forte"
        '
        'tsm_FTA_05
        '
        Me.tsm_FTA_05.CheckOnClick = True
        Me.tsm_FTA_05.Font = New System.Drawing.Font("Segoe Script", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_05.Name = "tsm_FTA_05"
        Me.tsm_FTA_05.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_05.Text = "Segoe Script"
        '
        'tsm_FTA_06
        '
        Me.tsm_FTA_06.CheckOnClick = True
        Me.tsm_FTA_06.Font = New System.Drawing.Font("Baskerville Old Face", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FTA_06.Name = "tsm_FTA_06"
        Me.tsm_FTA_06.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_06.Text = "Baskerville Old Face"
        '
        'tsm_FTA_07
        '
        Me.tsm_FTA_07.CheckOnClick = True
        Me.tsm_FTA_07.Font = New System.Drawing.Font("Jokerman", 7.8!)
        Me.tsm_FTA_07.Name = "tsm_FTA_07"
        Me.tsm_FTA_07.Size = New System.Drawing.Size(170, 22)
        Me.tsm_FTA_07.Text = "Jokerman"
        '
        'ToolStripSeparator221
        '
        Me.ToolStripSeparator221.Name = "ToolStripSeparator221"
        Me.ToolStripSeparator221.Size = New System.Drawing.Size(167, 6)
        '
        'ToolStripSeparator96
        '
        Me.ToolStripSeparator96.Name = "ToolStripSeparator96"
        Me.ToolStripSeparator96.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_KADGL920
        '
        Me.tsm_KADGL920.Name = "tsm_KADGL920"
        Me.tsm_KADGL920.Size = New System.Drawing.Size(212, 22)
        Me.tsm_KADGL920.Text = "920 Globaleinstellungen"
        Me.tsm_KADGL920.ToolTipText = "Globale Einstellungen wie Bauakte..."
        '
        'tsm_KADPP995
        '
        Me.tsm_KADPP995.Name = "tsm_KADPP995"
        Me.tsm_KADPP995.Size = New System.Drawing.Size(212, 22)
        Me.tsm_KADPP995.Text = "995 Prüfprogramme..."
        '
        'tsm_FTP
        '
        Me.tsm_FTP.Name = "tsm_FTP"
        Me.tsm_FTP.Size = New System.Drawing.Size(212, 22)
        Me.tsm_FTP.Text = "999 Datensicherung"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_GLTRANSLATE
        '
        Me.tsm_GLTRANSLATE.Name = "tsm_GLTRANSLATE"
        Me.tsm_GLTRANSLATE.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLTRANSLATE.Text = "Spracheinstellungen"
        Me.tsm_GLTRANSLATE.ToolTipText = "Verwaltung eigener oder französicher Maskentexte [Nur Administratoren!]"
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_GLBENUTZER
        '
        Me.tsm_GLBENUTZER.Name = "tsm_GLBENUTZER"
        Me.tsm_GLBENUTZER.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLBENUTZER.Text = "Administration"
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_GLFIRMA
        '
        Me.tsm_GLFIRMA.Name = "tsm_GLFIRMA"
        Me.tsm_GLFIRMA.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLFIRMA.Text = "Firmen"
        '
        'ToolStripSeparator82
        '
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_FISteuerschluessel
        '
        Me.tsm_FISteuerschluessel.Name = "tsm_FISteuerschluessel"
        Me.tsm_FISteuerschluessel.Size = New System.Drawing.Size(212, 22)
        Me.tsm_FISteuerschluessel.Text = "Umsatzsteuerschlüssel"
        '
        'tsm_FIZahlungsbed
        '
        Me.tsm_FIZahlungsbed.Name = "tsm_FIZahlungsbed"
        Me.tsm_FIZahlungsbed.Size = New System.Drawing.Size(212, 22)
        Me.tsm_FIZahlungsbed.Text = "Zahlungsbedingungen"
        '
        'tsm_FIBanken
        '
        Me.tsm_FIBanken.Name = "tsm_FIBanken"
        Me.tsm_FIBanken.Size = New System.Drawing.Size(212, 22)
        Me.tsm_FIBanken.Text = "Banken"
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_GLKUNDENKUERZEL
        '
        Me.tsm_GLKUNDENKUERZEL.Name = "tsm_GLKUNDENKUERZEL"
        Me.tsm_GLKUNDENKUERZEL.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLKUNDENKUERZEL.Text = "GLKUNDENKUERZEL"
        Me.tsm_GLKUNDENKUERZEL.Visible = False
        '
        'tsm_GLLIZENZ
        '
        Me.tsm_GLLIZENZ.Name = "tsm_GLLIZENZ"
        Me.tsm_GLLIZENZ.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLLIZENZ.Text = "GLLIZENZ"
        Me.tsm_GLLIZENZ.Visible = False
        '
        'tsm_GLEINSTELLUNGEN
        '
        Me.tsm_GLEINSTELLUNGEN.Name = "tsm_GLEINSTELLUNGEN"
        Me.tsm_GLEINSTELLUNGEN.Size = New System.Drawing.Size(212, 22)
        Me.tsm_GLEINSTELLUNGEN.Text = "GLEINSTELLUNGEN"
        Me.tsm_GLEINSTELLUNGEN.Visible = False
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(202, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator148
        '
        Me.ToolStripSeparator148.Name = "ToolStripSeparator148"
        Me.ToolStripSeparator148.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator134, Me.tsm_F, Me.tsm_L10, Me.tscb_LPROJEKT, Me.ToolStripSeparator194, Me.tsm_N, Me.tsm_PF, Me.tsm_X, Me.tsm_SUMME, Me.ToolStripSeparator58, Me.tsm_ANLAGE, Me.tsm_KABKO111, Me.tsm_LOESCHEN, Me.ToolStripSeparator21, Me.tsm_POSUCHF, Me.ToolStripSeparator156, Me.tsm_EXCEL, Me.ToolStripSeparator19, Me.tsm_PRSUCH, Me.tsm_VORLAGE, Me.ToolStripSeparator132, Me.tsm_NORM, Me.tsm_SAANZ, Me.tsm_AUF, Me.ToolStripSeparator65, Me.tsm_FARBE, Me.ToolStripSeparator4, Me.tsm_QUICKY, Me.tsm_STANDARD, Me.tsm_TP001, Me.tsm_PAK, Me.ToolStripSeparator45})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 22)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator134
        '
        Me.ToolStripSeparator134.Name = "ToolStripSeparator134"
        Me.ToolStripSeparator134.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(280, 22)
        Me.tsm_F.Text = "Projekt&finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'tsm_L10
        '
        Me.tsm_L10.Name = "tsm_L10"
        Me.tsm_L10.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_L10.Size = New System.Drawing.Size(280, 22)
        Me.tsm_L10.Text = "Die letzten 10 Projekte"
        Me.tsm_L10.ToolTipText = "Anzeigen der letzten 10 bearbeiteten Projekte seit dem Programmstart."
        '
        'tscb_LPROJEKT
        '
        Me.tscb_LPROJEKT.Name = "tscb_LPROJEKT"
        Me.tscb_LPROJEKT.Size = New System.Drawing.Size(220, 23)
        Me.tscb_LPROJEKT.ToolTipText = "Die letzten Projekte."
        '
        'ToolStripSeparator194
        '
        Me.ToolStripSeparator194.Name = "ToolStripSeparator194"
        Me.ToolStripSeparator194.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_N
        '
        Me.tsm_N.Name = "tsm_N"
        Me.tsm_N.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_N.Size = New System.Drawing.Size(280, 22)
        Me.tsm_N.Text = "Projekt&navigation"
        Me.tsm_N.ToolTipText = "Im Projektgrid navigieren"
        '
        'tsm_PF
        '
        Me.tsm_PF.Name = "tsm_PF"
        Me.tsm_PF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_PF.Size = New System.Drawing.Size(280, 22)
        Me.tsm_PF.Text = "Projektfav&oritennavigation"
        Me.tsm_PF.ToolTipText = "In den Projektfavoriten navigieren."
        '
        'tsm_X
        '
        Me.tsm_X.Name = "tsm_X"
        Me.tsm_X.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_X.Size = New System.Drawing.Size(280, 22)
        Me.tsm_X.Text = "Projekt&nummer X..."
        Me.tsm_X.ToolTipText = "Eine Nummer eingeben"
        '
        'tsm_SUMME
        '
        Me.tsm_SUMME.Name = "tsm_SUMME"
        Me.tsm_SUMME.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_SUMME.Size = New System.Drawing.Size(280, 22)
        Me.tsm_SUMME.Text = "Projekt&summe"
        Me.tsm_SUMME.ToolTipText = "Anzeigen der momentanen Angebotssumme."
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_ANLAGE
        '
        Me.tsm_ANLAGE.Image = CType(resources.GetObject("tsm_ANLAGE.Image"), System.Drawing.Image)
        Me.tsm_ANLAGE.Name = "tsm_ANLAGE"
        Me.tsm_ANLAGE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_ANLAGE.Size = New System.Drawing.Size(280, 22)
        Me.tsm_ANLAGE.Text = "Projekt &anlegen"
        Me.tsm_ANLAGE.ToolTipText = "Neues Projekt mit einer automatisch ermittelten Kennung anlegen [-->Optionen-->Mu" &
    "ster]"
        '
        'tsm_KABKO111
        '
        Me.tsm_KABKO111.Image = CType(resources.GetObject("tsm_KABKO111.Image"), System.Drawing.Image)
        Me.tsm_KABKO111.Name = "tsm_KABKO111"
        Me.tsm_KABKO111.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KABKO111.Size = New System.Drawing.Size(280, 22)
        Me.tsm_KABKO111.Text = "Projekt &kopieren"
        Me.tsm_KABKO111.ToolTipText = "Kopieren des angezeigten Projektes in eine neue Projektnummer"
        '
        'tsm_LOESCHEN
        '
        Me.tsm_LOESCHEN.Image = CType(resources.GetObject("tsm_LOESCHEN.Image"), System.Drawing.Image)
        Me.tsm_LOESCHEN.Name = "tsm_LOESCHEN"
        Me.tsm_LOESCHEN.Size = New System.Drawing.Size(280, 22)
        Me.tsm_LOESCHEN.Text = "Projekt &löschen"
        Me.tsm_LOESCHEN.ToolTipText = "Komplettes Löschen des momentan angezeigten Projektes."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_POSUCHF
        '
        Me.tsm_POSUCHF.Image = CType(resources.GetObject("tsm_POSUCHF.Image"), System.Drawing.Image)
        Me.tsm_POSUCHF.Name = "tsm_POSUCHF"
        Me.tsm_POSUCHF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_POSUCHF.Size = New System.Drawing.Size(280, 22)
        Me.tsm_POSUCHF.Text = "Positionen &suchen"
        '
        'ToolStripSeparator156
        '
        Me.ToolStripSeparator156.Name = "ToolStripSeparator156"
        Me.ToolStripSeparator156.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EX_PRO, Me.tsm_PRANZ, Me.ToolStripSeparator16, Me.tsm_EX_AD, Me.ToolStripSeparator62})
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(280, 22)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        Me.tsm_EXCEL.ToolTipText = "Exportieren nach Excel und/oder PDF."
        '
        'tsm_EX_PRO
        '
        Me.tsm_EX_PRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator187, Me.tsm_EX_PRO_STATUS, Me.ToolStripSeparator73, Me.tsm_EX_PRO_KUBEZ1, Me.tsm_EX_PRO_KUBEZ2, Me.tsm_EX_PRO_KUBEZ3, Me.ToolStripSeparator72, Me.tsm_EX_PRO_BAUHER, Me.tsm_EX_PRO_BAUEND, Me.ToolStripSeparator189, Me.tsm_EX_PRO_KALKULATOR, Me.tsm_EX_PRO_BAULEITER, Me.ToolStripSeparator74, Me.tsm_EX_PRO_SUBMIS, Me.tsm_EX_PRO_UHRZEI, Me.ToolStripSeparator75, Me.tsm_EX_PRO_KALKUL, Me.ToolStripSeparator76, Me.tsm_EX_PRO_ANLAGE, Me.tsm_EX_PRO_AUFTRAG, Me.ToolStripSeparator205, Me.tsm_EX_PRO_ADTEXT1, Me.tsm_EX_PRO_ADTEXT2, Me.tsm_EX_PRO_ADTEXT3, Me.tsm_EX_PRO_ADTEXT4, Me.tsm_EX_PRO_ADTEXT5, Me.ToolStripSeparator206, Me.tsm_EX_PRO_TEXT, Me.ToolStripSeparator77, Me.tsc_STATUS, Me.ToolStripSeparator78, Me.tstb_BL, Me.tstb_KL, Me.ToolStripSeparator188})
        Me.tsm_EX_PRO.Name = "tsm_EX_PRO"
        Me.tsm_EX_PRO.Size = New System.Drawing.Size(151, 22)
        Me.tsm_EX_PRO.Text = "Projektliste"
        Me.tsm_EX_PRO.ToolTipText = "Export der Projekte nach eigenen Feldvorgaben."
        '
        'ToolStripSeparator187
        '
        Me.ToolStripSeparator187.Name = "ToolStripSeparator187"
        Me.ToolStripSeparator187.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_STATUS
        '
        Me.tsm_EX_PRO_STATUS.CheckOnClick = True
        Me.tsm_EX_PRO_STATUS.Name = "tsm_EX_PRO_STATUS"
        Me.tsm_EX_PRO_STATUS.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_STATUS.Text = "Projektstatus"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_KUBEZ1
        '
        Me.tsm_EX_PRO_KUBEZ1.CheckOnClick = True
        Me.tsm_EX_PRO_KUBEZ1.Name = "tsm_EX_PRO_KUBEZ1"
        Me.tsm_EX_PRO_KUBEZ1.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_KUBEZ1.Text = "Kurzbezeichnung 1"
        '
        'tsm_EX_PRO_KUBEZ2
        '
        Me.tsm_EX_PRO_KUBEZ2.CheckOnClick = True
        Me.tsm_EX_PRO_KUBEZ2.Name = "tsm_EX_PRO_KUBEZ2"
        Me.tsm_EX_PRO_KUBEZ2.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_KUBEZ2.Text = "Kurzbezeichnung 2"
        '
        'tsm_EX_PRO_KUBEZ3
        '
        Me.tsm_EX_PRO_KUBEZ3.CheckOnClick = True
        Me.tsm_EX_PRO_KUBEZ3.Name = "tsm_EX_PRO_KUBEZ3"
        Me.tsm_EX_PRO_KUBEZ3.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_KUBEZ3.Text = "Kurzbezeichnung 3"
        '
        'ToolStripSeparator72
        '
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_BAUHER
        '
        Me.tsm_EX_PRO_BAUHER.CheckOnClick = True
        Me.tsm_EX_PRO_BAUHER.Name = "tsm_EX_PRO_BAUHER"
        Me.tsm_EX_PRO_BAUHER.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_BAUHER.Text = "Bauherr"
        '
        'tsm_EX_PRO_BAUEND
        '
        Me.tsm_EX_PRO_BAUEND.CheckOnClick = True
        Me.tsm_EX_PRO_BAUEND.Name = "tsm_EX_PRO_BAUEND"
        Me.tsm_EX_PRO_BAUEND.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_BAUEND.Text = "Bauende"
        '
        'ToolStripSeparator189
        '
        Me.ToolStripSeparator189.Name = "ToolStripSeparator189"
        Me.ToolStripSeparator189.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_KALKULATOR
        '
        Me.tsm_EX_PRO_KALKULATOR.CheckOnClick = True
        Me.tsm_EX_PRO_KALKULATOR.Name = "tsm_EX_PRO_KALKULATOR"
        Me.tsm_EX_PRO_KALKULATOR.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_KALKULATOR.Text = "Kalkulator"
        '
        'tsm_EX_PRO_BAULEITER
        '
        Me.tsm_EX_PRO_BAULEITER.CheckOnClick = True
        Me.tsm_EX_PRO_BAULEITER.Name = "tsm_EX_PRO_BAULEITER"
        Me.tsm_EX_PRO_BAULEITER.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_BAULEITER.Text = "Bauleiter"
        '
        'ToolStripSeparator74
        '
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_SUBMIS
        '
        Me.tsm_EX_PRO_SUBMIS.CheckOnClick = True
        Me.tsm_EX_PRO_SUBMIS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator227, Me.tsm_EX_PRO_SUBMIS_ASC, Me.tsm_EX_PRO_SUBMIS_DESC, Me.ToolStripSeparator228})
        Me.tsm_EX_PRO_SUBMIS.Name = "tsm_EX_PRO_SUBMIS"
        Me.tsm_EX_PRO_SUBMIS.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_SUBMIS.Text = "Submissionsdatum"
        '
        'ToolStripSeparator227
        '
        Me.ToolStripSeparator227.Name = "ToolStripSeparator227"
        Me.ToolStripSeparator227.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_EX_PRO_SUBMIS_ASC
        '
        Me.tsm_EX_PRO_SUBMIS_ASC.CheckOnClick = True
        Me.tsm_EX_PRO_SUBMIS_ASC.Name = "tsm_EX_PRO_SUBMIS_ASC"
        Me.tsm_EX_PRO_SUBMIS_ASC.Size = New System.Drawing.Size(194, 22)
        Me.tsm_EX_PRO_SUBMIS_ASC.Text = "Sortierung aufsteigend"
        '
        'tsm_EX_PRO_SUBMIS_DESC
        '
        Me.tsm_EX_PRO_SUBMIS_DESC.CheckOnClick = True
        Me.tsm_EX_PRO_SUBMIS_DESC.Name = "tsm_EX_PRO_SUBMIS_DESC"
        Me.tsm_EX_PRO_SUBMIS_DESC.Size = New System.Drawing.Size(194, 22)
        Me.tsm_EX_PRO_SUBMIS_DESC.Text = "Sortierung absteigend"
        '
        'ToolStripSeparator228
        '
        Me.ToolStripSeparator228.Name = "ToolStripSeparator228"
        Me.ToolStripSeparator228.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_EX_PRO_UHRZEI
        '
        Me.tsm_EX_PRO_UHRZEI.CheckOnClick = True
        Me.tsm_EX_PRO_UHRZEI.Name = "tsm_EX_PRO_UHRZEI"
        Me.tsm_EX_PRO_UHRZEI.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_UHRZEI.Text = "Uhrzeit"
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_KALKUL
        '
        Me.tsm_EX_PRO_KALKUL.CheckOnClick = True
        Me.tsm_EX_PRO_KALKUL.Name = "tsm_EX_PRO_KALKUL"
        Me.tsm_EX_PRO_KALKUL.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_KALKUL.Text = "Kalkulationssumme"
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_ANLAGE
        '
        Me.tsm_EX_PRO_ANLAGE.CheckOnClick = True
        Me.tsm_EX_PRO_ANLAGE.Name = "tsm_EX_PRO_ANLAGE"
        Me.tsm_EX_PRO_ANLAGE.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ANLAGE.Text = "Anlagedatum"
        '
        'tsm_EX_PRO_AUFTRAG
        '
        Me.tsm_EX_PRO_AUFTRAG.CheckOnClick = True
        Me.tsm_EX_PRO_AUFTRAG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator40, Me.tsm_EX_PRO_AUFTRAG_ASC, Me.tsm_EX_PRO_AUFTRAG_DESC, Me.ToolStripSeparator226})
        Me.tsm_EX_PRO_AUFTRAG.Name = "tsm_EX_PRO_AUFTRAG"
        Me.tsm_EX_PRO_AUFTRAG.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_AUFTRAG.Text = "Auftragsdatum"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_EX_PRO_AUFTRAG_ASC
        '
        Me.tsm_EX_PRO_AUFTRAG_ASC.CheckOnClick = True
        Me.tsm_EX_PRO_AUFTRAG_ASC.Name = "tsm_EX_PRO_AUFTRAG_ASC"
        Me.tsm_EX_PRO_AUFTRAG_ASC.Size = New System.Drawing.Size(194, 22)
        Me.tsm_EX_PRO_AUFTRAG_ASC.Text = "Sortierung aufsteigend"
        '
        'tsm_EX_PRO_AUFTRAG_DESC
        '
        Me.tsm_EX_PRO_AUFTRAG_DESC.CheckOnClick = True
        Me.tsm_EX_PRO_AUFTRAG_DESC.Name = "tsm_EX_PRO_AUFTRAG_DESC"
        Me.tsm_EX_PRO_AUFTRAG_DESC.Size = New System.Drawing.Size(194, 22)
        Me.tsm_EX_PRO_AUFTRAG_DESC.Text = "Sortierung absteigend"
        '
        'ToolStripSeparator226
        '
        Me.ToolStripSeparator226.Name = "ToolStripSeparator226"
        Me.ToolStripSeparator226.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripSeparator205
        '
        Me.ToolStripSeparator205.Name = "ToolStripSeparator205"
        Me.ToolStripSeparator205.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_ADTEXT1
        '
        Me.tsm_EX_PRO_ADTEXT1.CheckOnClick = True
        Me.tsm_EX_PRO_ADTEXT1.Name = "tsm_EX_PRO_ADTEXT1"
        Me.tsm_EX_PRO_ADTEXT1.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ADTEXT1.Text = "Zusatztext 1"
        '
        'tsm_EX_PRO_ADTEXT2
        '
        Me.tsm_EX_PRO_ADTEXT2.CheckOnClick = True
        Me.tsm_EX_PRO_ADTEXT2.Name = "tsm_EX_PRO_ADTEXT2"
        Me.tsm_EX_PRO_ADTEXT2.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ADTEXT2.Text = "Zusatztext 2"
        '
        'tsm_EX_PRO_ADTEXT3
        '
        Me.tsm_EX_PRO_ADTEXT3.CheckOnClick = True
        Me.tsm_EX_PRO_ADTEXT3.Name = "tsm_EX_PRO_ADTEXT3"
        Me.tsm_EX_PRO_ADTEXT3.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ADTEXT3.Text = "Zusatztext 3"
        '
        'tsm_EX_PRO_ADTEXT4
        '
        Me.tsm_EX_PRO_ADTEXT4.CheckOnClick = True
        Me.tsm_EX_PRO_ADTEXT4.Name = "tsm_EX_PRO_ADTEXT4"
        Me.tsm_EX_PRO_ADTEXT4.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ADTEXT4.Text = "Zusatztext 4"
        '
        'tsm_EX_PRO_ADTEXT5
        '
        Me.tsm_EX_PRO_ADTEXT5.CheckOnClick = True
        Me.tsm_EX_PRO_ADTEXT5.Name = "tsm_EX_PRO_ADTEXT5"
        Me.tsm_EX_PRO_ADTEXT5.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_ADTEXT5.Text = "Zusatztext 5"
        '
        'ToolStripSeparator206
        '
        Me.ToolStripSeparator206.Name = "ToolStripSeparator206"
        Me.ToolStripSeparator206.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EX_PRO_TEXT
        '
        Me.tsm_EX_PRO_TEXT.CheckOnClick = True
        Me.tsm_EX_PRO_TEXT.Name = "tsm_EX_PRO_TEXT"
        Me.tsm_EX_PRO_TEXT.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_PRO_TEXT.Text = "Projektbeschreibung"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(257, 6)
        '
        'tsc_STATUS
        '
        Me.tsc_STATUS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsc_STATUS.Name = "tsc_STATUS"
        Me.tsc_STATUS.Size = New System.Drawing.Size(200, 23)
        Me.tsc_STATUS.ToolTipText = "Alle Projekte mit diesem Projektstatus werden selektiert."
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(257, 6)
        '
        'tstb_BL
        '
        Me.tstb_BL.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.tstb_BL.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstb_BL.Name = "tstb_BL"
        Me.tstb_BL.Size = New System.Drawing.Size(200, 23)
        Me.tstb_BL.ToolTipText = "Filter für den Bauleiter z.B. ABC..."
        '
        'tstb_KL
        '
        Me.tstb_KL.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.tstb_KL.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstb_KL.Name = "tstb_KL"
        Me.tstb_KL.Size = New System.Drawing.Size(200, 23)
        Me.tstb_KL.ToolTipText = "Filter für den Kalkulator z.B. XYZ..."
        '
        'ToolStripSeparator188
        '
        Me.ToolStripSeparator188.Name = "ToolStripSeparator188"
        Me.ToolStripSeparator188.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_PRANZ
        '
        Me.tsm_PRANZ.Name = "tsm_PRANZ"
        Me.tsm_PRANZ.Size = New System.Drawing.Size(151, 22)
        Me.tsm_PRANZ.Text = "Projektanzeige"
        Me.tsm_PRANZ.ToolTipText = "Exportiert werden die aktuelldas aktuell angezeigten Projekte"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(148, 6)
        '
        'tsm_EX_AD
        '
        Me.tsm_EX_AD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator191, Me.tsm_AD_GRU, Me.tsm_AD_GEW, Me.tsm_AD_ADR, Me.ToolStripSeparator25, Me.tsm_AD_ALL, Me.tsm_AD_AKT, Me.ToolStripSeparator110})
        Me.tsm_EX_AD.Name = "tsm_EX_AD"
        Me.tsm_EX_AD.Size = New System.Drawing.Size(151, 22)
        Me.tsm_EX_AD.Text = "Adressen"
        '
        'ToolStripSeparator191
        '
        Me.ToolStripSeparator191.Name = "ToolStripSeparator191"
        Me.ToolStripSeparator191.Size = New System.Drawing.Size(271, 6)
        '
        'tsm_AD_GRU
        '
        Me.tsm_AD_GRU.Name = "tsm_AD_GRU"
        Me.tsm_AD_GRU.Size = New System.Drawing.Size(274, 22)
        Me.tsm_AD_GRU.Text = "Gruppen-->Tätigkeiten"
        Me.tsm_AD_GRU.ToolTipText = "Zu jeder Gruppe werden die vorhandenen Untergruppen [Tätigkeiten, Gewerke] gelist" &
    "et." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_AD_GEW
        '
        Me.tsm_AD_GEW.Name = "tsm_AD_GEW"
        Me.tsm_AD_GEW.Size = New System.Drawing.Size(274, 22)
        Me.tsm_AD_GEW.Text = "Tätigkeiten-->Adressen"
        Me.tsm_AD_GEW.ToolTipText = "Zu jeder Tätigkeit [Untergruppe, Gewerk] werden die zugeordneten Adressen gelist" &
    "et." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_AD_ADR
        '
        Me.tsm_AD_ADR.Name = "tsm_AD_ADR"
        Me.tsm_AD_ADR.Size = New System.Drawing.Size(274, 22)
        Me.tsm_AD_ADR.Text = "Adressen-->Tätigkeiten"
        Me.tsm_AD_ADR.ToolTipText = "Zu jeder Adresse werden die Tätigkeiten [Untergruppe, Gewerke] gelistet. Falls ke" &
    "ine Tätigkeit vorhanden ist, so wird nichts ausgegeben!"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(271, 6)
        '
        'tsm_AD_ALL
        '
        Me.tsm_AD_ALL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator149, Me.tsm_AD_ALL_IDENT, Me.tsm_AD_ALL_NAME, Me.ToolStripSeparator192, Me.tsm_AD_ALL_KDNR, Me.ToolStripSeparator193})
        Me.tsm_AD_ALL.Name = "tsm_AD_ALL"
        Me.tsm_AD_ALL.Size = New System.Drawing.Size(274, 22)
        Me.tsm_AD_ALL.Text = "Alle Adressen"
        Me.tsm_AD_ALL.ToolTipText = "Export aller Adressen alphabetisch."
        '
        'ToolStripSeparator149
        '
        Me.ToolStripSeparator149.Name = "ToolStripSeparator149"
        Me.ToolStripSeparator149.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_AD_ALL_IDENT
        '
        Me.tsm_AD_ALL_IDENT.CheckOnClick = True
        Me.tsm_AD_ALL_IDENT.Name = "tsm_AD_ALL_IDENT"
        Me.tsm_AD_ALL_IDENT.Size = New System.Drawing.Size(193, 22)
        Me.tsm_AD_ALL_IDENT.Text = "Nach Identnummer"
        Me.tsm_AD_ALL_IDENT.ToolTipText = "Die Sortierung erfolgt nach Identnummer"
        '
        'tsm_AD_ALL_NAME
        '
        Me.tsm_AD_ALL_NAME.CheckOnClick = True
        Me.tsm_AD_ALL_NAME.Name = "tsm_AD_ALL_NAME"
        Me.tsm_AD_ALL_NAME.Size = New System.Drawing.Size(193, 22)
        Me.tsm_AD_ALL_NAME.Text = "Nach Namen"
        Me.tsm_AD_ALL_NAME.ToolTipText = "Die Sortierung erfolgt nach Identnummer"
        '
        'ToolStripSeparator192
        '
        Me.ToolStripSeparator192.Name = "ToolStripSeparator192"
        Me.ToolStripSeparator192.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_AD_ALL_KDNR
        '
        Me.tsm_AD_ALL_KDNR.CheckOnClick = True
        Me.tsm_AD_ALL_KDNR.Name = "tsm_AD_ALL_KDNR"
        Me.tsm_AD_ALL_KDNR.Size = New System.Drawing.Size(193, 22)
        Me.tsm_AD_ALL_KDNR.Text = "Mit Debitorennummer"
        Me.tsm_AD_ALL_KDNR.ToolTipText = "Die Ausgabe erfolgt mit der Debitorennummer der FiBu."
        '
        'ToolStripSeparator193
        '
        Me.ToolStripSeparator193.Name = "ToolStripSeparator193"
        Me.ToolStripSeparator193.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_AD_AKT
        '
        Me.tsm_AD_AKT.Name = "tsm_AD_AKT"
        Me.tsm_AD_AKT.Size = New System.Drawing.Size(274, 22)
        Me.tsm_AD_AKT.Text = "Alle momentan angezeigten Adressen"
        Me.tsm_AD_AKT.ToolTipText = "Export der zuletzt gesuchten Adressen"
        '
        'ToolStripSeparator110
        '
        Me.ToolStripSeparator110.Name = "ToolStripSeparator110"
        Me.ToolStripSeparator110.Size = New System.Drawing.Size(271, 6)
        '
        'ToolStripSeparator62
        '
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(148, 6)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(280, 22)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        '
        'tsm_VORLAGE
        '
        Me.tsm_VORLAGE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator210, Me.tst_VOR1, Me.ToolStripSeparator103, Me.tst_VOR2, Me.ToolStripSeparator104, Me.tst_VOR3, Me.ToolStripSeparator105})
        Me.tsm_VORLAGE.Name = "tsm_VORLAGE"
        Me.tsm_VORLAGE.Size = New System.Drawing.Size(280, 22)
        Me.tsm_VORLAGE.Text = "Vorlagenprojekte"
        Me.tsm_VORLAGE.ToolTipText = "Hier können maximal 3 Projekte als Vorlage bei der Neuanlage hinterlegt werden"
        '
        'ToolStripSeparator210
        '
        Me.ToolStripSeparator210.Name = "ToolStripSeparator210"
        Me.ToolStripSeparator210.Size = New System.Drawing.Size(357, 6)
        '
        'tst_VOR1
        '
        Me.tst_VOR1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tst_VOR1.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_VOR1.Name = "tst_VOR1"
        Me.tst_VOR1.Size = New System.Drawing.Size(300, 20)
        Me.tst_VOR1.ToolTipText = "Vorlagenprojekt 1: Eingabe Nummer Bezeichnung durch Leertaste getrennt!"
        '
        'ToolStripSeparator103
        '
        Me.ToolStripSeparator103.Name = "ToolStripSeparator103"
        Me.ToolStripSeparator103.Size = New System.Drawing.Size(357, 6)
        '
        'tst_VOR2
        '
        Me.tst_VOR2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tst_VOR2.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_VOR2.Name = "tst_VOR2"
        Me.tst_VOR2.Size = New System.Drawing.Size(300, 20)
        Me.tst_VOR2.ToolTipText = "Vorlagenprojekt 2: Eingabe Nummer Bezeichnung durch Leertaste getrennt!"
        '
        'ToolStripSeparator104
        '
        Me.ToolStripSeparator104.Name = "ToolStripSeparator104"
        Me.ToolStripSeparator104.Size = New System.Drawing.Size(357, 6)
        '
        'tst_VOR3
        '
        Me.tst_VOR3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tst_VOR3.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_VOR3.Name = "tst_VOR3"
        Me.tst_VOR3.Size = New System.Drawing.Size(300, 20)
        Me.tst_VOR3.ToolTipText = "Vorlagenprojekt 3: Eingabe Nummer Bezeichnung durch Leertaste getrennt!"
        '
        'ToolStripSeparator105
        '
        Me.ToolStripSeparator105.Name = "ToolStripSeparator105"
        Me.ToolStripSeparator105.Size = New System.Drawing.Size(357, 6)
        '
        'ToolStripSeparator132
        '
        Me.ToolStripSeparator132.Name = "ToolStripSeparator132"
        Me.ToolStripSeparator132.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(280, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'tsm_SAANZ
        '
        Me.tsm_SAANZ.Name = "tsm_SAANZ"
        Me.tsm_SAANZ.Size = New System.Drawing.Size(280, 22)
        Me.tsm_SAANZ.Text = "Programmauswahl normieren"
        Me.tsm_SAANZ.ToolTipText = "Die Auswahl der Projektzusatzdaten bzw. Programme wird normiert"
        '
        'tsm_AUF
        '
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(280, 22)
        Me.tsm_AUF.Text = "Auflösung anzeigen"
        '
        'ToolStripSeparator65
        '
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_FARBE
        '
        Me.tsm_FARBE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FARBE_SAANZ, Me.tsm_FARBE_PFANZ, Me.ToolStripSeparator67, Me.tsm_FARBE_PR111, Me.ToolStripSeparator66, Me.tsm_FARBE_STANDARD, Me.ToolStripSeparator68})
        Me.tsm_FARBE.Name = "tsm_FARBE"
        Me.tsm_FARBE.Size = New System.Drawing.Size(280, 22)
        Me.tsm_FARBE.Text = "Farben"
        '
        'tsm_FARBE_SAANZ
        '
        Me.tsm_FARBE_SAANZ.Name = "tsm_FARBE_SAANZ"
        Me.tsm_FARBE_SAANZ.Size = New System.Drawing.Size(250, 22)
        Me.tsm_FARBE_SAANZ.Text = "Projektdaten/Programmfavoriten"
        '
        'tsm_FARBE_PFANZ
        '
        Me.tsm_FARBE_PFANZ.Name = "tsm_FARBE_PFANZ"
        Me.tsm_FARBE_PFANZ.Size = New System.Drawing.Size(250, 22)
        Me.tsm_FARBE_PFANZ.Text = "Projektfavoriten"
        '
        'ToolStripSeparator67
        '
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(247, 6)
        '
        'tsm_FARBE_PR111
        '
        Me.tsm_FARBE_PR111.Name = "tsm_FARBE_PR111"
        Me.tsm_FARBE_PR111.Size = New System.Drawing.Size(250, 22)
        Me.tsm_FARBE_PR111.Text = "Maskenhintergrund [240,240,240]"
        Me.tsm_FARBE_PR111.ToolTipText = "Festlegung der Maskenhintergrundfarbe"
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(247, 6)
        '
        'tsm_FARBE_STANDARD
        '
        Me.tsm_FARBE_STANDARD.CheckOnClick = True
        Me.tsm_FARBE_STANDARD.Name = "tsm_FARBE_STANDARD"
        Me.tsm_FARBE_STANDARD.Size = New System.Drawing.Size(250, 22)
        Me.tsm_FARBE_STANDARD.Text = "Standardfarben"
        Me.tsm_FARBE_STANDARD.ToolTipText = "Die Standardfarben werden wiederhergestellt."
        '
        'ToolStripSeparator68
        '
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(277, 6)
        '
    End Sub

End Class
