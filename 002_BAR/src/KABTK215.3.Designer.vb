Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTK215))
        Me.tsm_TL060.CheckOnClick = True
        Me.tsm_TL060.Name = "tsm_TL060"
        Me.tsm_TL060.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TL060.Text = "TL Vorgabe: 60"
        Me.tsm_TL060.ToolTipText = "Es werden '60' Eingaben für Teilleistungen vorgegeben"
        'tsm_TL080
        Me.tsm_TL080.CheckOnClick = True
        Me.tsm_TL080.Name = "tsm_TL080"
        Me.tsm_TL080.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TL080.Text = "TL Vorgabe: 80"
        Me.tsm_TL080.ToolTipText = "Es werden '80' Eingaben für Teilleistungen vorgegeben"
        'tsm_TL100
        Me.tsm_TL100.CheckOnClick = True
        Me.tsm_TL100.Name = "tsm_TL100"
        Me.tsm_TL100.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TL100.Text = "TL Vorgabe: 100"
        Me.tsm_TL100.ToolTipText = "Es werden '100' Eingaben für Teilleistungen vorgegeben"
        'ToolStripSeparator54
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(181, 6)
        'ToolStripSeparator41
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(435, 6)
        'tsm_PFTA
        Me.tsm_PFTA.CheckOnClick = True
        Me.tsm_PFTA.Name = "tsm_PFTA"
        Me.tsm_PFTA.Size = New System.Drawing.Size(438, 24)
        Me.tsm_PFTA.Text = "ME Eingabe: Pfeiltasten nicht berücksichtigen"
        Me.tsm_PFTA.ToolTipText = "Aktiviert: Bei Eingabe der Mengeneinheit ME werden die Pfeiltasten nicht berücksi" &
    "chtigt."
        'ToolStripSeparator53
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(435, 6)
        'tsm_F8
        Me.tsm_F8.CheckOnClick = True
        Me.tsm_F8.Name = "tsm_F8"
        Me.tsm_F8.Size = New System.Drawing.Size(438, 24)
        Me.tsm_F8.Text = "Nach Speichern-->OZ+"
        Me.tsm_F8.ToolTipText = "Nach dem Speichern der TL wird automatisch die nächste Position aufgerufen"
        'ToolStripSeparator24
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(435, 6)
        'tsm_PR
        Me.tsm_PR.CheckOnClick = True
        Me.tsm_PR.Name = "tsm_PR"
        Me.tsm_PR.Size = New System.Drawing.Size(438, 24)
        Me.tsm_PR.Text = "Anzeige Materialpreis und Datum"
        'tsm_NR
        Me.tsm_NR.CheckOnClick = True
        Me.tsm_NR.Name = "tsm_NR"
        Me.tsm_NR.Size = New System.Drawing.Size(438, 24)
        Me.tsm_NR.Text = "Anzeige Stammdatennummer"
        Me.tsm_NR.ToolTipText = "Aktiviert: Die Stammdatennummer wird vor der Bezeichnung angezeigt."
        'tsm_MAZU
        Me.tsm_MAZU.CheckOnClick = True
        Me.tsm_MAZU.Name = "tsm_MAZU"
        Me.tsm_MAZU.Size = New System.Drawing.Size(438, 24)
        Me.tsm_MAZU.Text = "Nach Stammdatenübernahme 'Baumstruktur schließen'"
        Me.tsm_MAZU.ToolTipText = "Aktiviert: Nach der Übernahme eines Stammdatums wird die geöffnete Baumstruktur " &
    "geschlossen."
        'ToolStripSeparator61
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(435, 6)
        'tsm_EIN
        Me.tsm_EIN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EIN_FETT, Me.ToolStripSeparator70, Me.tsm_EIN_Standard, Me.ToolStripSeparator59, Me.tsm_EIN_LightBlue, Me.tsm_EIN_LightGray, Me.tsm_EIN_LightGreen, Me.tsm_EIN_LightYellow, Me.tsm_EIN_LavenderBlush, Me.tsm_EIN_MintCream, Me.tsm_EIN_Honeydew, Me.tsm_EIN_WhiteSmoke, Me.tsm_EIN_Wheat, Me.tsm_EIN_Pink, Me.tsm_EIN_Violet, Me.ToolStripSeparator60})
        Me.tsm_EIN.Name = "tsm_EIN"
        Me.tsm_EIN.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EIN.Text = "Einstellungen 'Eingabewerte'"
        'tsm_EIN_FETT
        Me.tsm_EIN_FETT.CheckOnClick = True
        Me.tsm_EIN_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_EIN_FETT.Name = "tsm_EIN_FETT"
        Me.tsm_EIN_FETT.Size = New System.Drawing.Size(227, 24)
        Me.tsm_EIN_FETT.Text = "Eingaben hervorheben"
        Me.tsm_EIN_FETT.ToolTipText = "Aktiviert: Die eingegebenen Werte werden 'Fett' angezeigt."
        'ToolStripSeparator70
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(224, 6)
        'tsm_EIN_Standard
        Me.tsm_EIN_Standard.CheckOnClick = True
        Me.tsm_EIN_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_EIN_Standard.Name = "tsm_EIN_Standard"
        Me.tsm_EIN_Standard.Size = New System.Drawing.Size(227, 24)
        Me.tsm_EIN_Standard.Text = "Standardfarben"
        'ToolStripSeparator59
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(224, 6)
        'tsm_EIN_LightBlue
        Me.tsm_EIN_LightBlue.AutoSize = False
        Me.tsm_EIN_LightBlue.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_EIN_LightBlue.CheckOnClick = True
        Me.tsm_EIN_LightBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_LightBlue.Name = "tsm_EIN_LightBlue"
        Me.tsm_EIN_LightBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_LightBlue.Text = "LightBlue"
        'tsm_EIN_LightGray
        Me.tsm_EIN_LightGray.AutoSize = False
        Me.tsm_EIN_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_EIN_LightGray.CheckOnClick = True
        Me.tsm_EIN_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_LightGray.Name = "tsm_EIN_LightGray"
        Me.tsm_EIN_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_LightGray.Text = "LightGray"
        'tsm_EIN_LightGreen
        Me.tsm_EIN_LightGreen.AutoSize = False
        Me.tsm_EIN_LightGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_EIN_LightGreen.CheckOnClick = True
        Me.tsm_EIN_LightGreen.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_EIN_LightGreen.Name = "tsm_EIN_LightGreen"
        Me.tsm_EIN_LightGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_LightGreen.Text = "LightGreen"
        'tsm_EIN_LightYellow
        Me.tsm_EIN_LightYellow.AutoSize = False
        Me.tsm_EIN_LightYellow.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_EIN_LightYellow.CheckOnClick = True
        Me.tsm_EIN_LightYellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_LightYellow.Name = "tsm_EIN_LightYellow"
        Me.tsm_EIN_LightYellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_LightYellow.Text = "LightYellow"
        'tsm_EIN_LavenderBlush
        Me.tsm_EIN_LavenderBlush.AutoSize = False
        Me.tsm_EIN_LavenderBlush.BackColor = System.Drawing.Color.LavenderBlush
        Me.tsm_EIN_LavenderBlush.CheckOnClick = True
        Me.tsm_EIN_LavenderBlush.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_LavenderBlush.Name = "tsm_EIN_LavenderBlush"
        Me.tsm_EIN_LavenderBlush.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_LavenderBlush.Text = "LavenderBlush"
        'tsm_EIN_MintCream
        Me.tsm_EIN_MintCream.AutoSize = False
        Me.tsm_EIN_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_EIN_MintCream.CheckOnClick = True
        Me.tsm_EIN_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_MintCream.Name = "tsm_EIN_MintCream"
        Me.tsm_EIN_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_MintCream.Text = "MintCream"
        'tsm_EIN_Honeydew
        Me.tsm_EIN_Honeydew.AutoSize = False
        Me.tsm_EIN_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_EIN_Honeydew.CheckOnClick = True
        Me.tsm_EIN_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_Honeydew.Name = "tsm_EIN_Honeydew"
        Me.tsm_EIN_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_Honeydew.Text = "Honeydew"
        'tsm_EIN_WhiteSmoke
        Me.tsm_EIN_WhiteSmoke.AutoSize = False
        Me.tsm_EIN_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_EIN_WhiteSmoke.CheckOnClick = True
        Me.tsm_EIN_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_WhiteSmoke.Name = "tsm_EIN_WhiteSmoke"
        Me.tsm_EIN_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_WhiteSmoke.Text = "WhiteSmoke"
        'tsm_EIN_Wheat
        Me.tsm_EIN_Wheat.AutoSize = False
        Me.tsm_EIN_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_EIN_Wheat.CheckOnClick = True
        Me.tsm_EIN_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_Wheat.Name = "tsm_EIN_Wheat"
        Me.tsm_EIN_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_Wheat.Text = "Wheat"
        'tsm_EIN_Pink
        Me.tsm_EIN_Pink.AutoSize = False
        Me.tsm_EIN_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_EIN_Pink.CheckOnClick = True
        Me.tsm_EIN_Pink.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_Pink.Name = "tsm_EIN_Pink"
        Me.tsm_EIN_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_Pink.Text = "Pink"
        'tsm_EIN_Violet
        Me.tsm_EIN_Violet.AutoSize = False
        Me.tsm_EIN_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_EIN_Violet.CheckOnClick = True
        Me.tsm_EIN_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_EIN_Violet.Name = "tsm_EIN_Violet"
        Me.tsm_EIN_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_EIN_Violet.Text = "Violet"
        'ToolStripSeparator60
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(224, 6)
        'tsm_RWE
        Me.tsm_RWE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_RWE_FETT, Me.ToolStripSeparator71, Me.tsm_RWE_Standard, Me.ToolStripSeparator62, Me.tsm_RWE_LightBlue, Me.tsm_RWE_LightGray, Me.tsm_RWE_LightGreen, Me.tsm_RWE_LightYellow, Me.tsm_RWE_LavenderBlush, Me.tsm_RWE_MintCream, Me.tsm_RWE_Honeydew, Me.tsm_RWE_WhiteSmoke, Me.tsm_RWE_Wheat, Me.tsm_RWE_Pink, Me.tsm_RWE_Violet, Me.ToolStripSeparator63})
        Me.tsm_RWE.Name = "tsm_RWE"
        Me.tsm_RWE.Size = New System.Drawing.Size(438, 24)
        Me.tsm_RWE.Text = "Einstellungen 'Rechenansätze'"
        'tsm_RWE_FETT
        Me.tsm_RWE_FETT.CheckOnClick = True
        Me.tsm_RWE_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_RWE_FETT.Name = "tsm_RWE_FETT"
        Me.tsm_RWE_FETT.Size = New System.Drawing.Size(263, 24)
        Me.tsm_RWE_FETT.Text = "Rechenansätze hervorheben"
        Me.tsm_RWE_FETT.ToolTipText = "Aktiviert: Die eingegebenen Rechenansätze werden 'Fett' angezeigt."
        'ToolStripSeparator71
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(260, 6)
        'tsm_RWE_Standard
        Me.tsm_RWE_Standard.CheckOnClick = True
        Me.tsm_RWE_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_RWE_Standard.Name = "tsm_RWE_Standard"
        Me.tsm_RWE_Standard.Size = New System.Drawing.Size(263, 24)
        Me.tsm_RWE_Standard.Text = "Standardfarben"
        'ToolStripSeparator62
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(260, 6)
        'tsm_RWE_LightBlue
        Me.tsm_RWE_LightBlue.AutoSize = False
        Me.tsm_RWE_LightBlue.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_RWE_LightBlue.CheckOnClick = True
        Me.tsm_RWE_LightBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_LightBlue.Name = "tsm_RWE_LightBlue"
        Me.tsm_RWE_LightBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_LightBlue.Text = "LightBlue"
        'tsm_RWE_LightGray
        Me.tsm_RWE_LightGray.AutoSize = False
        Me.tsm_RWE_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_RWE_LightGray.CheckOnClick = True
        Me.tsm_RWE_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_LightGray.Name = "tsm_RWE_LightGray"
        Me.tsm_RWE_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_LightGray.Text = "LightGray"
        'tsm_RWE_LightGreen
        Me.tsm_RWE_LightGreen.AutoSize = False
        Me.tsm_RWE_LightGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_RWE_LightGreen.CheckOnClick = True
        Me.tsm_RWE_LightGreen.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_LightGreen.Name = "tsm_RWE_LightGreen"
        Me.tsm_RWE_LightGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_LightGreen.Text = "LightGreen"
        'tsm_RWE_LightYellow
        Me.tsm_RWE_LightYellow.AutoSize = False
        Me.tsm_RWE_LightYellow.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_RWE_LightYellow.CheckOnClick = True
        Me.tsm_RWE_LightYellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_LightYellow.Name = "tsm_RWE_LightYellow"
        Me.tsm_RWE_LightYellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_LightYellow.Text = "LightYellow"
        'tsm_RWE_LavenderBlush
        Me.tsm_RWE_LavenderBlush.AutoSize = False
        Me.tsm_RWE_LavenderBlush.BackColor = System.Drawing.Color.LavenderBlush
        Me.tsm_RWE_LavenderBlush.CheckOnClick = True
        Me.tsm_RWE_LavenderBlush.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_LavenderBlush.Name = "tsm_RWE_LavenderBlush"
        Me.tsm_RWE_LavenderBlush.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_LavenderBlush.Text = "LavenderBlush"
        'tsm_RWE_MintCream
        Me.tsm_RWE_MintCream.AutoSize = False
        Me.tsm_RWE_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_RWE_MintCream.CheckOnClick = True
        Me.tsm_RWE_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_MintCream.Name = "tsm_RWE_MintCream"
        Me.tsm_RWE_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_MintCream.Text = "MintCream"
        'tsm_RWE_Honeydew
        Me.tsm_RWE_Honeydew.AutoSize = False
        Me.tsm_RWE_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_RWE_Honeydew.CheckOnClick = True
        Me.tsm_RWE_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_Honeydew.Name = "tsm_RWE_Honeydew"
        Me.tsm_RWE_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_Honeydew.Text = "Honeydew"
        'tsm_RWE_WhiteSmoke
        Me.tsm_RWE_WhiteSmoke.AutoSize = False
        Me.tsm_RWE_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_RWE_WhiteSmoke.CheckOnClick = True
        Me.tsm_RWE_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_WhiteSmoke.Name = "tsm_RWE_WhiteSmoke"
        Me.tsm_RWE_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_WhiteSmoke.Text = "WhiteSmoke"
        'tsm_RWE_Wheat
        Me.tsm_RWE_Wheat.AutoSize = False
        Me.tsm_RWE_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_RWE_Wheat.CheckOnClick = True
        Me.tsm_RWE_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_Wheat.Name = "tsm_RWE_Wheat"
        Me.tsm_RWE_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_Wheat.Text = "Wheat"
        'tsm_RWE_Pink
        Me.tsm_RWE_Pink.AutoSize = False
        Me.tsm_RWE_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_RWE_Pink.CheckOnClick = True
        Me.tsm_RWE_Pink.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_Pink.Name = "tsm_RWE_Pink"
        Me.tsm_RWE_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_Pink.Text = "Pink"
        'tsm_RWE_Violet
        Me.tsm_RWE_Violet.AutoSize = False
        Me.tsm_RWE_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_RWE_Violet.CheckOnClick = True
        Me.tsm_RWE_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_RWE_Violet.Name = "tsm_RWE_Violet"
        Me.tsm_RWE_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_RWE_Violet.Text = "Violet"
        'ToolStripSeparator63
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(260, 6)
        'tsm_ERG
        Me.tsm_ERG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_ERG_FETT, Me.ToolStripSeparator72, Me.tsm_ERG_Standard, Me.ToolStripSeparator64, Me.tsm_ERG_LightBlue, Me.tsm_ERG_LightGray, Me.tsm_ERG_LightGreen, Me.tsm_ERG_LightYellow, Me.tsm_ERG_LavenderBlush, Me.tsm_ERG_MintCream, Me.tsm_ERG_Honeydew, Me.tsm_ERG_WhiteSmoke, Me.tsm_ERG_Wheat, Me.tsm_ERG_Pink, Me.tsm_ERG_Violet, Me.ToolStripSeparator65})
        Me.tsm_ERG.Name = "tsm_ERG"
        Me.tsm_ERG.Size = New System.Drawing.Size(438, 24)
        Me.tsm_ERG.Text = "Einstellungen 'Ergebnisse'"
        'tsm_ERG_FETT
        Me.tsm_ERG_FETT.CheckOnClick = True
        Me.tsm_ERG_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_ERG_FETT.Name = "tsm_ERG_FETT"
        Me.tsm_ERG_FETT.Size = New System.Drawing.Size(236, 24)
        Me.tsm_ERG_FETT.Text = "Ergebnisse hervorheben"
        Me.tsm_ERG_FETT.ToolTipText = "Aktiviert: Die ermittelten Ergebnisse werden 'Fett' angezeigt."
        'ToolStripSeparator72
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(233, 6)
        'tsm_ERG_Standard
        Me.tsm_ERG_Standard.CheckOnClick = True
        Me.tsm_ERG_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_ERG_Standard.Name = "tsm_ERG_Standard"
        Me.tsm_ERG_Standard.Size = New System.Drawing.Size(236, 24)
        Me.tsm_ERG_Standard.Text = "Standardfarben"
        'ToolStripSeparator64
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(233, 6)
        'tsm_ERG_LightBlue
        Me.tsm_ERG_LightBlue.AutoSize = False
        Me.tsm_ERG_LightBlue.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_ERG_LightBlue.CheckOnClick = True
        Me.tsm_ERG_LightBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_LightBlue.Name = "tsm_ERG_LightBlue"
        Me.tsm_ERG_LightBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_LightBlue.Text = "LightBlue"
        'tsm_ERG_LightGray
        Me.tsm_ERG_LightGray.AutoSize = False
        Me.tsm_ERG_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_ERG_LightGray.CheckOnClick = True
        Me.tsm_ERG_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_LightGray.Name = "tsm_ERG_LightGray"
        Me.tsm_ERG_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_LightGray.Text = "LightGray"
        'tsm_ERG_LightGreen
        Me.tsm_ERG_LightGreen.AutoSize = False
        Me.tsm_ERG_LightGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_ERG_LightGreen.CheckOnClick = True
        Me.tsm_ERG_LightGreen.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_LightGreen.Name = "tsm_ERG_LightGreen"
        Me.tsm_ERG_LightGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_LightGreen.Text = "LightGreen"
        'tsm_ERG_LightYellow
        Me.tsm_ERG_LightYellow.AutoSize = False
        Me.tsm_ERG_LightYellow.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_ERG_LightYellow.CheckOnClick = True
        Me.tsm_ERG_LightYellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_LightYellow.Name = "tsm_ERG_LightYellow"
        Me.tsm_ERG_LightYellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_LightYellow.Text = "LightYellow"
        'tsm_ERG_LavenderBlush
        Me.tsm_ERG_LavenderBlush.AutoSize = False
        Me.tsm_ERG_LavenderBlush.BackColor = System.Drawing.Color.LavenderBlush
        Me.tsm_ERG_LavenderBlush.CheckOnClick = True
        Me.tsm_ERG_LavenderBlush.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_LavenderBlush.Name = "tsm_ERG_LavenderBlush"
        Me.tsm_ERG_LavenderBlush.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_LavenderBlush.Text = "LavenderBlush"
        'tsm_ERG_MintCream
        Me.tsm_ERG_MintCream.AutoSize = False
        Me.tsm_ERG_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_ERG_MintCream.CheckOnClick = True
        Me.tsm_ERG_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_MintCream.Name = "tsm_ERG_MintCream"
        Me.tsm_ERG_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_MintCream.Text = "MintCream"
        'tsm_ERG_Honeydew
        Me.tsm_ERG_Honeydew.AutoSize = False
        Me.tsm_ERG_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_ERG_Honeydew.CheckOnClick = True
        Me.tsm_ERG_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_Honeydew.Name = "tsm_ERG_Honeydew"
        Me.tsm_ERG_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_Honeydew.Text = "Honeydew"
        'tsm_ERG_WhiteSmoke
        Me.tsm_ERG_WhiteSmoke.AutoSize = False
        Me.tsm_ERG_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_ERG_WhiteSmoke.CheckOnClick = True
        Me.tsm_ERG_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_WhiteSmoke.Name = "tsm_ERG_WhiteSmoke"
        Me.tsm_ERG_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_WhiteSmoke.Text = "WhiteSmoke"
        'tsm_ERG_Wheat
        Me.tsm_ERG_Wheat.AutoSize = False
        Me.tsm_ERG_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_ERG_Wheat.CheckOnClick = True
        Me.tsm_ERG_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_Wheat.Name = "tsm_ERG_Wheat"
        Me.tsm_ERG_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_Wheat.Text = "Wheat"
        'tsm_ERG_Pink
        Me.tsm_ERG_Pink.AutoSize = False
        Me.tsm_ERG_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_ERG_Pink.CheckOnClick = True
        Me.tsm_ERG_Pink.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_Pink.Name = "tsm_ERG_Pink"
        Me.tsm_ERG_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_Pink.Text = "Pink"
        'tsm_ERG_Violet
        Me.tsm_ERG_Violet.AutoSize = False
        Me.tsm_ERG_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_ERG_Violet.CheckOnClick = True
        Me.tsm_ERG_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_ERG_Violet.Name = "tsm_ERG_Violet"
        Me.tsm_ERG_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_ERG_Violet.Text = "Violet"
        'ToolStripSeparator65
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(233, 6)
        'tsm_FXX
        Me.tsm_FXX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator74, Me.tscb_FXX_01, Me.tscb_FXX_02, Me.tscb_FXX_03, Me.tscb_FXX_04, Me.tscb_FXX_05, Me.tscb_FXX_06, Me.tscb_FXX_07, Me.tscb_FXX_08, Me.tscb_FXX_09, Me.tscb_FXX_10, Me.ToolStripSeparator77})
        Me.tsm_FXX.Name = "tsm_FXX"
        Me.tsm_FXX.Size = New System.Drawing.Size(438, 24)
        Me.tsm_FXX.Text = "Einstellungen 'Funktionsfavoriten'"
        'ToolStripSeparator74
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(307, 6)
        'tscb_FXX_01
        Me.tscb_FXX_01.DropDownHeight = 200
        Me.tscb_FXX_01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_01.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_01.IntegralHeight = False
        Me.tscb_FXX_01.Name = "tscb_FXX_01"
        Me.tscb_FXX_01.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_01.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_02
        Me.tscb_FXX_02.DropDownHeight = 200
        Me.tscb_FXX_02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_02.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_02.IntegralHeight = False
        Me.tscb_FXX_02.Name = "tscb_FXX_02"
        Me.tscb_FXX_02.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_02.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_03
        Me.tscb_FXX_03.DropDownHeight = 200
        Me.tscb_FXX_03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_03.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_03.IntegralHeight = False
        Me.tscb_FXX_03.Name = "tscb_FXX_03"
        Me.tscb_FXX_03.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_03.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_04
        Me.tscb_FXX_04.DropDownHeight = 200
        Me.tscb_FXX_04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_04.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_04.IntegralHeight = False
        Me.tscb_FXX_04.Name = "tscb_FXX_04"
        Me.tscb_FXX_04.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_04.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_05
        Me.tscb_FXX_05.DropDownHeight = 200
        Me.tscb_FXX_05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_05.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_05.IntegralHeight = False
        Me.tscb_FXX_05.Name = "tscb_FXX_05"
        Me.tscb_FXX_05.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_05.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_06
        Me.tscb_FXX_06.DropDownHeight = 200
        Me.tscb_FXX_06.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_06.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_06.IntegralHeight = False
        Me.tscb_FXX_06.Name = "tscb_FXX_06"
        Me.tscb_FXX_06.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_06.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_07
        Me.tscb_FXX_07.DropDownHeight = 200
        Me.tscb_FXX_07.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_07.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_07.IntegralHeight = False
        Me.tscb_FXX_07.Name = "tscb_FXX_07"
        Me.tscb_FXX_07.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_07.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_08
        Me.tscb_FXX_08.DropDownHeight = 200
        Me.tscb_FXX_08.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_08.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_08.IntegralHeight = False
        Me.tscb_FXX_08.Name = "tscb_FXX_08"
        Me.tscb_FXX_08.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_08.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_09
        Me.tscb_FXX_09.DropDownHeight = 200
        Me.tscb_FXX_09.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_09.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_09.IntegralHeight = False
        Me.tscb_FXX_09.Name = "tscb_FXX_09"
        Me.tscb_FXX_09.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_09.ToolTipText = "Funktionsfavorit wählen"
        'tscb_FXX_10
        Me.tscb_FXX_10.DropDownHeight = 200
        Me.tscb_FXX_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_10.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_10.IntegralHeight = False
        Me.tscb_FXX_10.Name = "tscb_FXX_10"
        Me.tscb_FXX_10.Size = New System.Drawing.Size(250, 27)
        Me.tscb_FXX_10.ToolTipText = "Funktionsfavorit wählen"
        'ToolStripSeparator77
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(307, 6)
        'tsm_SCHRIST
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(438, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        'ToolStripSeparator22
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(435, 6)
        'tsm_POLI
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator66, Me.tsm_POLI_25, Me.tsm_POLI_50, Me.ToolStripSeparator67, Me.tsm_POLI_VAR, Me.ToolStripSeparator68, Me.tsm_POLI_SPA, Me.ToolStripSeparator93, Me.tscb_POLI, Me.ToolStripSeparator94})
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(438, 24)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        'ToolStripSeparator66
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(257, 6)
        'tsm_POLI_25
        Me.tsm_POLI_25.CheckOnClick = True
        Me.tsm_POLI_25.Name = "tsm_POLI_25"
        Me.tsm_POLI_25.Size = New System.Drawing.Size(260, 24)
        Me.tsm_POLI_25.Text = "Zeilenhöhe Einfach"
        'tsm_POLI_50
        Me.tsm_POLI_50.CheckOnClick = True
        Me.tsm_POLI_50.Name = "tsm_POLI_50"
        Me.tsm_POLI_50.Size = New System.Drawing.Size(260, 24)
        Me.tsm_POLI_50.Text = "Zeilenhöhe Doppelt"
        'ToolStripSeparator67
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(257, 6)
        'tsm_POLI_VAR
        Me.tsm_POLI_VAR.CheckOnClick = True
        Me.tsm_POLI_VAR.Name = "tsm_POLI_VAR"
        Me.tsm_POLI_VAR.Size = New System.Drawing.Size(260, 24)
        Me.tsm_POLI_VAR.Text = "Zeilenhöhe Variabel"
        'ToolStripSeparator68
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(257, 6)
        'tsm_POLI_SPA
        Me.tsm_POLI_SPA.CheckOnClick = True
        Me.tsm_POLI_SPA.Name = "tsm_POLI_SPA"
        Me.tsm_POLI_SPA.Size = New System.Drawing.Size(260, 24)
        Me.tsm_POLI_SPA.Text = "Spalten bearbeiten"
        Me.tsm_POLI_SPA.ToolTipText = "Aktivieren Sie diese Option, wenn das Verschieben der Spalten im LV nicht funkti" &
    "onieren sollte."
        'ToolStripSeparator93
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(257, 6)
        'tscb_POLI
        Me.tscb_POLI.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_POLI.Items.AddRange(New Object() {"Beige", "Blau", "Dunkelrot", "Gelb", "Grün", "Rot", "Standard"})
        Me.tscb_POLI.Name = "tscb_POLI"
        Me.tscb_POLI.Size = New System.Drawing.Size(200, 27)
        Me.tscb_POLI.Sorted = True
        Me.tscb_POLI.Text = "LV"
        Me.tscb_POLI.ToolTipText = "Hintergrundfarbe der aktiven Position."
        'ToolStripSeparator94
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(257, 6)
        'tsm_ANZ_LT
        Me.tsm_ANZ_LT.CheckOnClick = True
        Me.tsm_ANZ_LT.Name = "tsm_ANZ_LT"
        Me.tsm_ANZ_LT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_ANZ_LT.Text = "Anzeige LV in eigener Maske"
        Me.tsm_ANZ_LT.ToolTipText = "Aktiviert: Das LV wird  in einer eigenen Maske mit variabler Textgröße dargestell" &
    "t."
        'tsm_KEIHT
        Me.tsm_KEIHT.CheckOnClick = True
        Me.tsm_KEIHT.Name = "tsm_KEIHT"
        Me.tsm_KEIHT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_KEIHT.Text = "Hinweistextpositionen überlesen"
        Me.tsm_KEIHT.ToolTipText = "Aktiviert: In der List- oder Baumstrukturanzeige werden Hinweistextpositionen üb" &
    "erlesen."
        'ToolStripSeparator9
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(435, 6)
        'tsm_UMPR
        Me.tsm_UMPR.CheckOnClick = True
        Me.tsm_UMPR.Name = "tsm_UMPR"
        Me.tsm_UMPR.Size = New System.Drawing.Size(438, 24)
        Me.tsm_UMPR.Text = "Umsatzanzeige der Position ausblenden"
        Me.tsm_UMPR.Visible = False
        'tsm_SA
        Me.tsm_SA.CheckOnClick = True
        Me.tsm_SA.Name = "tsm_SA"
        Me.tsm_SA.Size = New System.Drawing.Size(438, 24)
        Me.tsm_SA.Text = "Speicheranimation anzeigen"
        Me.tsm_SA.ToolTipText = "Der Speichervorgang wird grafisch dargestellt"
        'tsm_WIEVOR
        Me.tsm_WIEVOR.CheckOnClick = True
        Me.tsm_WIEVOR.Name = "tsm_WIEVOR"
        Me.tsm_WIEVOR.Size = New System.Drawing.Size(438, 24)
        Me.tsm_WIEVOR.Text = "'Wie Vor' Positionsnummer anzeigen"
        Me.tsm_WIEVOR.ToolTipText = "Aktiviert: Die 'Wie Vor' Positionsnummer wird angezeigt."
        'tsm_TT
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        'tsm_TON
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TON.Text = "Programmendeton"
        'ToolStripSeparator56
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(435, 6)
        'tsm_EKT
        Me.tsm_EKT.CheckOnClick = True
        Me.tsm_EKT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator82, Me.tsm_EKT_Q, Me.ToolStripSeparator26, Me.tsm_EKT_TEXT, Me.ToolStripSeparator83})
        Me.tsm_EKT.Name = "tsm_EKT"
        Me.tsm_EKT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EKT.Text = "EKT Erfassung"
        Me.tsm_EKT.ToolTipText = "Aktiviert: Die EKT Erfassung wird aktiviert."
        'ToolStripSeparator82
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(206, 6)
        'tsm_EKT_Q
        Me.tsm_EKT_Q.CheckOnClick = True
        Me.tsm_EKT_Q.Name = "tsm_EKT_Q"
        Me.tsm_EKT_Q.Size = New System.Drawing.Size(209, 24)
        Me.tsm_EKT_Q.Text = "EKT Quer"
        Me.tsm_EKT_Q.ToolTipText = "Aktiviert: Bei der EKT Erfassung sind die TL oben, die EKT's unten. Deaktiviert: " &
    "Nebeneinander"
        'ToolStripSeparator26
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(206, 6)
        'tsm_EKT_TEXT
        Me.tsm_EKT_TEXT.CheckOnClick = True
        Me.tsm_EKT_TEXT.Name = "tsm_EKT_TEXT"
        Me.tsm_EKT_TEXT.Size = New System.Drawing.Size(209, 24)
        Me.tsm_EKT_TEXT.Text = "EKT Textübernahme"
        Me.tsm_EKT_TEXT.ToolTipText = "Aktiviert: Fehlt die Bezeichnung der TL, so wird die Bezeichnung des 1.EKT's in " &
    "die TL übernommen. "
        'ToolStripSeparator83
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(206, 6)
        'ToolStripSeparator55
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(435, 6)
        'tsm_EKT_AUTO
        Me.tsm_EKT_AUTO.CheckOnClick = True
        Me.tsm_EKT_AUTO.Name = "tsm_EKT_AUTO"
        Me.tsm_EKT_AUTO.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EKT_AUTO.Text = "Automatisch auf EKT Erfassung umschalten!"
        Me.tsm_EKT_AUTO.ToolTipText = "Aktiviert: Beim Vorhandensein einer Kostenart ungleich 1,2,...,8 bzw. eines im E" &
    "KT enthaltenen Faktors/Leistungsansatzes wird automatisch auf die EKT Anzeige um" &
    "geschaltet."
        'tsm_EKTTL
        Me.tsm_EKTTL.Name = "tsm_EKTTL"
        Me.tsm_EKTTL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsm_EKTTL.ShowShortcutKeys = False
        Me.tsm_EKTTL.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EKTTL.Text = "STRG+--> EKT Eingabe"
        'tsm_TLEKT
        Me.tsm_TLEKT.Name = "tsm_TLEKT"
        Me.tsm_TLEKT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.tsm_TLEKT.ShowShortcutKeys = False
        Me.tsm_TLEKT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TLEKT.Text = "STRG+<-- TL Eingabe"
        Me.tsm_TLEKT.ToolTipText = "Strg+Pfeil links: --> TL"
        'ToolStripSeparator25
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(435, 6)
        'tsm_HILFE
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(12, 24)
        'ToolStripMenuItem1
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator27, Me.tsm_FAVI, Me.ToolStripSeparator29})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem1.Text = "?"
        Me.ToolStripMenuItem1.ToolTipText = "Unterstützung für dieses Programm"
        'tsm_INFO
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        'ToolStripSeparator27
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(157, 6)
        'tsm_FAVI
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        'ToolStripSeparator29
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(157, 6)
        'toolstripPGM
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsb_KAL250, Me.tsb_KAL255, Me.tsb_KAL255_1OZ, Me.ToolStripSeparator51, Me.tsb_Umschalten, Me.tsb_EXPAND, Me.tsb_POSUCH, Me.tsb_POSR, Me.tsb_POSV, Me.tsb_F8, Me.ToolStripSeparator8, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator31, Me.tsb_NORM, Me.ToolStripSeparator92, Me.tsb_UM, Me.tsb_MIMA, Me.ToolStripSeparator57, Me.tsb_QUICKY, Me.ToolStripSeparator58, Me.tsb_EKT, Me.ToolStripSeparator46, Me.tsb_POSU, Me.ToolStripSeparator33, Me.tsb_LOE_TL, Me.ToolStripSeparator86, Me.tsb_F01, Me.tss_F01, Me.tsb_F02, Me.tss_F02, Me.tsb_F03, Me.tss_F03, Me.tsb_F04, Me.tss_F04, Me.tsb_F05, Me.tss_F05, Me.tsb_F06, Me.tss_F06, Me.tsb_F07, Me.tss_F07, Me.tsb_F08, Me.tss_F08, Me.tsb_F09, Me.tss_F09, Me.tsb_F10, Me.tss_F10, Me.ToolStripSeparator91, Me.tsb_LL, Me.tss_LL, Me.tsb_LG, Me.tss_LG, Me.tsb_LM, Me.tss_LM, Me.tsb_LT, Me.tss_LT})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 290
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 27)
        'tsb_KAL250
        Me.tsb_KAL250.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL250.Image = CType(resources.GetObject("tsb_KAL250.Image"), System.Drawing.Image)
        Me.tsb_KAL250.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL250.Name = "tsb_KAL250"
        Me.tsb_KAL250.Size = New System.Drawing.Size(23, 24)
        Me.tsb_KAL250.Text = "Drucken"
        Me.tsb_KAL250.ToolTipText = "Drucken Angebot"
        'tsb_KAL255
        Me.tsb_KAL255.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL255.Image = CType(resources.GetObject("tsb_KAL255.Image"), System.Drawing.Image)
        Me.tsb_KAL255.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL255.Name = "tsb_KAL255"
        Me.tsb_KAL255.Size = New System.Drawing.Size(23, 24)
        Me.tsb_KAL255.Text = "Drucken"
        Me.tsb_KAL255.ToolTipText = "Drucken der Kalkulation"
        'tsb_KAL255_1OZ
        Me.tsb_KAL255_1OZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL255_1OZ.Image = CType(resources.GetObject("tsb_KAL255_1OZ.Image"), System.Drawing.Image)
        Me.tsb_KAL255_1OZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL255_1OZ.Name = "tsb_KAL255_1OZ"
        Me.tsb_KAL255_1OZ.Size = New System.Drawing.Size(23, 24)
        Me.tsb_KAL255_1OZ.Text = "Drucken"
        Me.tsb_KAL255_1OZ.ToolTipText = "Drucken der Kalkulation (nur für die aktuelle Position!)"
        'ToolStripSeparator51
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(6, 27)
        'tsb_Umschalten
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = CType(resources.GetObject("tsb_Umschalten.Image"), System.Drawing.Image)
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(23, 24)
        Me.tsb_Umschalten.ToolTipText = "Anzeige der Positionen: Umschalten zwischen Baumstruktur und Listanzeige."
        'tsb_EXPAND
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = CType(resources.GetObject("tsb_EXPAND.Image"), System.Drawing.Image)
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EXPAND.ToolTipText = "Anzeige der Positionen: Auf- bzw. Zuklappen aller Stufen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        'tsb_POSUCH
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 24)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen innerhalb des LV's nach verschiedenen Suchkriterien"
        'tsb_POSR
        Me.tsb_POSR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSR.Image = CType(resources.GetObject("tsb_POSR.Image"), System.Drawing.Image)
        Me.tsb_POSR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSR.Name = "tsb_POSR"
        Me.tsb_POSR.Size = New System.Drawing.Size(23, 24)
        Me.tsb_POSR.Text = "Suchen"
        Me.tsb_POSR.ToolTipText = "Eine Position zurück"
        'tsb_POSV
        Me.tsb_POSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSV.Image = CType(resources.GetObject("tsb_POSV.Image"), System.Drawing.Image)
        Me.tsb_POSV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSV.Name = "tsb_POSV"
        Me.tsb_POSV.Size = New System.Drawing.Size(23, 24)
        Me.tsb_POSV.Text = "Suchen"
        Me.tsb_POSV.ToolTipText = "Eine Position vorwärts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        'tsb_F8
        Me.tsb_F8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_F8.Image = CType(resources.GetObject("tsb_F8.Image"), System.Drawing.Image)
        Me.tsb_F8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F8.Name = "tsb_F8"
        Me.tsb_F8.Size = New System.Drawing.Size(23, 24)
        Me.tsb_F8.Text = "Suchen"
        Me.tsb_F8.ToolTipText = "Speichern der Teilleistungen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        'tsb_CALC
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        'tsb_EDITOR
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EDITOR.Text = "Editor"
        'tsbHardCopy
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        'ToolStripSeparator31
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 27)
        'tsb_NORM
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        'ToolStripSeparator92
        Me.ToolStripSeparator92.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
        Me.ToolStripSeparator92.Size = New System.Drawing.Size(6, 27)
        'tsb_UM
        Me.tsb_UM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_UM.CheckOnClick = True
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = My.Resources.Resources.move_16
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_UM.ToolTipText = "Umschalten der Stammdatenfenster [TL/MA/GE/LO] von Intern auf Extern und umgekehr" &
    "t."
        'tsb_MIMA
        Me.tsb_MIMA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_MIMA.Image = CType(resources.GetObject("tsb_MIMA.Image"), System.Drawing.Image)
        Me.tsb_MIMA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_MIMA.Name = "tsb_MIMA"
        Me.tsb_MIMA.Size = New System.Drawing.Size(23, 24)
        Me.tsb_MIMA.ToolTipText = "Minimieren/Maximieren der Stammdatenfenster"
        'ToolStripSeparator57
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(6, 27)
        'tsb_QUICKY
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 24)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        'ToolStripSeparator58
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(6, 27)
        'tsb_EKT
        Me.tsb_EKT.CheckOnClick = True
        Me.tsb_EKT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EKT.Image = CType(resources.GetObject("tsb_EKT.Image"), System.Drawing.Image)
        Me.tsb_EKT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EKT.Name = "tsb_EKT"
        Me.tsb_EKT.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EKT.ToolTipText = "Umschalten zwischen TL und EKT Anzeige"
        'ToolStripSeparator46
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(6, 27)
        'tsb_POSU
        Me.tsb_POSU.CheckOnClick = True
        Me.tsb_POSU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSU.Image = My.Resources.Resources.zoomi_16
        Me.tsb_POSU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSU.Name = "tsb_POSU"
        Me.tsb_POSU.Size = New System.Drawing.Size(23, 24)
        Me.tsb_POSU.ToolTipText = "Anzeige der Kostenartensummen der aktuellen Position"
        'ToolStripSeparator33
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(6, 27)
        'tsb_LOE_TL
        Me.tsb_LOE_TL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOE_TL.Image = CType(resources.GetObject("tsb_LOE_TL.Image"), System.Drawing.Image)
        Me.tsb_LOE_TL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOE_TL.Name = "tsb_LOE_TL"
        Me.tsb_LOE_TL.Size = New System.Drawing.Size(23, 24)
        Me.tsb_LOE_TL.Text = "Löschen von Teilleistungen"
        'ToolStripSeparator86
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(6, 27)
        'tsb_F01
        Me.tsb_F01.CheckOnClick = True
        Me.tsb_F01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F01.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F01.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F01.Name = "tsb_F01"
        Me.tsb_F01.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F01.Text = "F01"
        Me.tsb_F01.ToolTipText = "Funktionsfavorit 1"
        'tss_F01
        Me.tss_F01.Name = "tss_F01"
        Me.tss_F01.Size = New System.Drawing.Size(6, 27)
        'tsb_F02
        Me.tsb_F02.CheckOnClick = True
        Me.tsb_F02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F02.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F02.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F02.Name = "tsb_F02"
        Me.tsb_F02.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F02.Text = "F02"
        Me.tsb_F02.ToolTipText = "Funktionsfavorit 2"
        'tss_F02
        Me.tss_F02.Name = "tss_F02"
        Me.tss_F02.Size = New System.Drawing.Size(6, 27)
        'tsb_F03
        Me.tsb_F03.CheckOnClick = True
        Me.tsb_F03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F03.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F03.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F03.Name = "tsb_F03"
        Me.tsb_F03.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F03.Text = "F03"
        Me.tsb_F03.ToolTipText = "Funktionsfavorit 3"
        'tss_F03
        Me.tss_F03.Name = "tss_F03"
        Me.tss_F03.Size = New System.Drawing.Size(6, 27)
        'tsb_F04
        Me.tsb_F04.CheckOnClick = True
        Me.tsb_F04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F04.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F04.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F04.Name = "tsb_F04"
        Me.tsb_F04.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F04.Text = "F04"
        Me.tsb_F04.ToolTipText = "Funktionsfavorit 4"
        'tss_F04
        Me.tss_F04.Name = "tss_F04"
        Me.tss_F04.Size = New System.Drawing.Size(6, 27)
        'tsb_F05
        Me.tsb_F05.CheckOnClick = True
        Me.tsb_F05.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F05.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F05.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F05.Name = "tsb_F05"
        Me.tsb_F05.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F05.Text = "F05"
        Me.tsb_F05.ToolTipText = "Funktionsfavorit 5"
        'tss_F05
        Me.tss_F05.Name = "tss_F05"
        Me.tss_F05.Size = New System.Drawing.Size(6, 27)
        'tsb_F06
        Me.tsb_F06.CheckOnClick = True
        Me.tsb_F06.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F06.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F06.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F06.Name = "tsb_F06"
        Me.tsb_F06.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F06.Text = "F06"
        Me.tsb_F06.ToolTipText = "Funktionsfavorit 6"
        'tss_F06
        Me.tss_F06.Name = "tss_F06"
        Me.tss_F06.Size = New System.Drawing.Size(6, 27)
        'tsb_F07
        Me.tsb_F07.CheckOnClick = True
        Me.tsb_F07.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F07.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F07.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F07.Name = "tsb_F07"
        Me.tsb_F07.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F07.Text = "F07"
        Me.tsb_F07.ToolTipText = "Funktionsfavorit 7"
        'tss_F07
        Me.tss_F07.Name = "tss_F07"
        Me.tss_F07.Size = New System.Drawing.Size(6, 27)
        'tsb_F08
        Me.tsb_F08.CheckOnClick = True
        Me.tsb_F08.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F08.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F08.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F08.Name = "tsb_F08"
        Me.tsb_F08.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F08.Text = "F08"
        Me.tsb_F08.ToolTipText = "Funktionsfavorit 8"
        'tss_F08
        Me.tss_F08.Name = "tss_F08"
        Me.tss_F08.Size = New System.Drawing.Size(6, 27)
        'tsb_F09
        Me.tsb_F09.CheckOnClick = True
        Me.tsb_F09.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F09.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F09.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F09.Name = "tsb_F09"
        Me.tsb_F09.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F09.Text = "F09"
        Me.tsb_F09.ToolTipText = "Funktionsfavorit 9"
        'tss_F09
        Me.tss_F09.Name = "tss_F09"
        Me.tss_F09.Size = New System.Drawing.Size(6, 27)
        'tsb_F10
        Me.tsb_F10.CheckOnClick = True
        Me.tsb_F10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_F10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_F10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_F10.Name = "tsb_F10"
        Me.tsb_F10.Size = New System.Drawing.Size(39, 24)
        Me.tsb_F10.Text = "F10"
        Me.tsb_F10.ToolTipText = "Funktionsfavorit 10"
        'tss_F10
        Me.tss_F10.Name = "tss_F10"
        Me.tss_F10.Size = New System.Drawing.Size(6, 27)
        'ToolStripSeparator91
        Me.ToolStripSeparator91.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(6, 27)
        'tsb_LL
        Me.tsb_LL.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LL.Image = CType(resources.GetObject("tsb_LL.Image"), System.Drawing.Image)
        Me.tsb_LL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LL.Name = "tsb_LL"
        Me.tsb_LL.Size = New System.Drawing.Size(30, 24)
        Me.tsb_LL.Text = "Lo"
        Me.tsb_LL.ToolTipText = "Aktivieren Lohnstamm."
        'tss_LL
        Me.tss_LL.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LL.Name = "tss_LL"
        Me.tss_LL.Size = New System.Drawing.Size(6, 27)
        'tsb_LG
        Me.tsb_LG.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LG.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LG.Image = CType(resources.GetObject("tsb_LG.Image"), System.Drawing.Image)
        Me.tsb_LG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LG.Name = "tsb_LG"
        Me.tsb_LG.Size = New System.Drawing.Size(32, 24)
        Me.tsb_LG.Text = "Ge"
    End Sub

End Class
