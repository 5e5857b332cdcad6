Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL370))
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        appearance84.BackColor = System.Drawing.SystemColors.Window
        appearance84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = appearance84
        appearance85.BackColor = System.Drawing.SystemColors.Highlight
        appearance85.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = appearance85
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        appearance86.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = appearance86
        appearance87.BorderColor = System.Drawing.Color.Silver
        appearance87.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = appearance87
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        appearance88.BackColor = System.Drawing.SystemColors.Control
        appearance88.BackColor2 = System.Drawing.SystemColors.ControlDark
        appearance88.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        appearance88.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        appearance88.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = appearance88
        appearance89.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = appearance89
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        appearance90.BackColor = System.Drawing.SystemColors.Window
        appearance90.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = appearance90
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        appearance91.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = appearance91
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(6, 683)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(431, 25)
        Me.DD_DV.TabIndex = 55
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(6, 737)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(526, 737)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(449, 25)
        Me.F8.TabIndex = 60
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipTextFormatted = "Starten des Ausdruckes [Abbruch mit F7!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_MTEXTE, Me.tsm_UEBER, Me.tssb_MÜ, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 31)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_KABKT111, Me.tsm_KAL113, Me.ToolStripSeparator26, Me.tsm_KASTX009, Me.ToolStripSeparator7, Me.tsm_ENDE, Me.ToolStripSeparator30})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 27)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_KABKT111
        '
        Me.tsm_KABKT111.Name = "tsm_KABKT111"
        Me.tsm_KABKT111.Size = New System.Drawing.Size(228, 24)
        Me.tsm_KABKT111.Text = "Kostenträger"
        Me.tsm_KABKT111.ToolTipText = "Verwalten der Projektkostenträger."
        '
        'tsm_KAL113
        '
        Me.tsm_KAL113.Image = CType(resources.GetObject("tsm_KAL113.Image"), System.Drawing.Image)
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.Size = New System.Drawing.Size(228, 24)
        Me.tsm_KAL113.Text = "Drucken Positionen"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(228, 24)
        Me.tsm_KASTX009.Text = "Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(228, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_HVAB, Me.ToolStripSeparator20, Me.tsm_QUICKY, Me.tsm_VT, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator50})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 27)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_HVAB
        '
        Me.tsm_HVAB.CheckOnClick = True
        Me.tsm_HVAB.Name = "tsm_HVAB"
        Me.tsm_HVAB.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.tsm_HVAB.Size = New System.Drawing.Size(284, 24)
        Me.tsm_HVAB.Text = "HVAB Auswertung"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(284, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'tsm_VT
        '
        Me.tsm_VT.Name = "tsm_VT"
        Me.tsm_VT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsm_VT.Size = New System.Drawing.Size(284, 24)
        Me.tsm_VT.Text = "Verteilerliste"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(284, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(284, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tst_KOM1, Me.ToolStripSeparator11, Me.tst_KOM2, Me.ToolStripSeparator12, Me.tst_KOM3, Me.ToolStripSeparator2})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(104, 27)
        Me.tsm_MTEXTE.Text = "&Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(257, 6)
        '
        'tst_KOM1
        '
        Me.tst_KOM1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_KOM1.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_KOM1.ForeColor = System.Drawing.Color.Blue
        Me.tst_KOM1.MaxLength = 50
        Me.tst_KOM1.Name = "tst_KOM1"
        Me.tst_KOM1.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(257, 6)
        '
        'tst_KOM2
        '
        Me.tst_KOM2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_KOM2.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_KOM2.ForeColor = System.Drawing.Color.Blue
        Me.tst_KOM2.MaxLength = 50
        Me.tst_KOM2.Name = "tst_KOM2"
        Me.tst_KOM2.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(257, 6)
        '
        'tst_KOM3
        '
        Me.tst_KOM3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_KOM3.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_KOM3.ForeColor = System.Drawing.Color.Blue
        Me.tst_KOM3.MaxLength = 50
        Me.tst_KOM3.Name = "tst_KOM3"
        Me.tst_KOM3.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_UEBER
        '
        Me.tsm_UEBER.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tst_LU01, Me.ToolStripSeparator15, Me.tst_LU02, Me.ToolStripSeparator16, Me.tst_LU03, Me.ToolStripSeparator17, Me.tst_LU04, Me.ToolStripSeparator18, Me.tst_LU05, Me.ToolStripSeparator19})
        Me.tsm_UEBER.Name = "tsm_UEBER"
        Me.tsm_UEBER.Size = New System.Drawing.Size(129, 27)
        Me.tsm_UEBER.Text = "&Listüberschriften"
        Me.tsm_UEBER.ToolTipText = "Eingabe und Änderung von Listüberschriften"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(257, 6)
        '
        'tst_LU01
        '
        Me.tst_LU01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_LU01.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_LU01.ForeColor = System.Drawing.Color.Blue
        Me.tst_LU01.MaxLength = 255
        Me.tst_LU01.Name = "tst_LU01"
        Me.tst_LU01.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(257, 6)
        '
        'tst_LU02
        '
        Me.tst_LU02.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_LU02.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_LU02.ForeColor = System.Drawing.Color.Blue
        Me.tst_LU02.MaxLength = 255
        Me.tst_LU02.Name = "tst_LU02"
        Me.tst_LU02.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(257, 6)
        '
        'tst_LU03
        '
        Me.tst_LU03.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_LU03.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_LU03.ForeColor = System.Drawing.Color.Blue
        Me.tst_LU03.MaxLength = 255
        Me.tst_LU03.Name = "tst_LU03"
        Me.tst_LU03.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(257, 6)
        '
        'tst_LU04
        '
        Me.tst_LU04.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_LU04.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_LU04.ForeColor = System.Drawing.Color.Blue
        Me.tst_LU04.MaxLength = 255
        Me.tst_LU04.Name = "tst_LU04"
        Me.tst_LU04.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(257, 6)
        '
        'tst_LU05
        '
        Me.tst_LU05.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_LU05.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_LU05.ForeColor = System.Drawing.Color.Blue
        Me.tst_LU05.MaxLength = 255
        Me.tst_LU05.Name = "tst_LU05"
        Me.tst_LU05.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(257, 6)
        '
        'tssb_MÜ
        '
        Me.tssb_MÜ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MÜ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator29, Me.tsm_MÜ_LV, Me.tsm_MÜ_VA, Me.ToolStripSeparator31, Me.tsm_MÜ_SF, Me.ToolStripSeparator32})
        Me.tssb_MÜ.Image = CType(resources.GetObject("tssb_MÜ.Image"), System.Drawing.Image)
        Me.tssb_MÜ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MÜ.Name = "tssb_MÜ"
        Me.tssb_MÜ.Size = New System.Drawing.Size(136, 24)
        Me.tssb_MÜ.Text = "Mengenübertrag"
        Me.tssb_MÜ.ToolTipText = "Mengenübertrag: Die berechnete Gesamtmenge wird entweder in die LV Menge oder die" & _
            " VA Menge der jeweiligen Position übertragen!"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_MÜ_LV
        '
        Me.tsm_MÜ_LV.CheckOnClick = True
        Me.tsm_MÜ_LV.Name = "tsm_MÜ_LV"
        Me.tsm_MÜ_LV.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MÜ_LV.Text = "LV-Mengen"
        Me.tsm_MÜ_LV.ToolTipText = "Die ermittelten Mengen werden in die LV Mengen übertragen"
        '
        'tsm_MÜ_VA
        '
        Me.tsm_MÜ_VA.CheckOnClick = True
        Me.tsm_MÜ_VA.Name = "tsm_MÜ_VA"
        Me.tsm_MÜ_VA.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MÜ_VA.Text = "VA-Mengen"
        Me.tsm_MÜ_VA.ToolTipText = "Die ermittelten Mengen werden in die VA Mengen übertragen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_MÜ_SF
        '
        Me.tsm_MÜ_SF.CheckOnClick = True
        Me.tsm_MÜ_SF.Name = "tsm_MÜ_SF"
        Me.tsm_MÜ_SF.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MÜ_SF.Text = "SF-Mengen"
        Me.tsm_MÜ_SF.ToolTipText = "Die ermittelten Mengen werden in die Schnellfakturamengen übertragen"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_ZUSA, Me.tsm_DRUBLA, Me.tsm_ADRINF, Me.ToolStripSeparator3, Me.tsm_DRUADR, Me.tsm_DRUFOR, Me.tsm_Menge_0, Me.tsm_MITKBZ1, Me.ToolStripSeparator6, Me.CB_ENDE, Me.ToolStripSeparator8, Me.tsm_OZ, Me.ToolStripSeparator24, Me.tsm_SCHRIST, Me.tsm_OZANZ, Me.ToolStripSeparator34, Me.tsm_STUFE1, Me.tsm_STUFE2, Me.tsm_STUFE3, Me.tsm_STUFE4, Me.ToolStripSeparator9, Me.tst_SLEEP, Me.ToolStripSeparator27})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 27)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(405, 6)
        '
        'tsm_ZUSA
        '
        Me.tsm_ZUSA.CheckOnClick = True
        Me.tsm_ZUSA.Name = "tsm_ZUSA"
        Me.tsm_ZUSA.Size = New System.Drawing.Size(408, 24)
        Me.tsm_ZUSA.Text = "Zusammenstellung drucken"
        Me.tsm_ZUSA.ToolTipText = "Die Zusammenstellung der Positionen am Ende der Liste werden gedruckt."
        '
        'tsm_DRUBLA
        '
        Me.tsm_DRUBLA.CheckOnClick = True
        Me.tsm_DRUBLA.Name = "tsm_DRUBLA"
        Me.tsm_DRUBLA.Size = New System.Drawing.Size(408, 24)
        Me.tsm_DRUBLA.Text = "Blattsummen drucken"
        Me.tsm_DRUBLA.ToolTipText = "Die Aufmaßblattüberschriften und Summen werden gedruckt."
        '
        'tsm_ADRINF
        '
        Me.tsm_ADRINF.CheckOnClick = True
        Me.tsm_ADRINF.Name = "tsm_ADRINF"
        Me.tsm_ADRINF.Size = New System.Drawing.Size(408, 24)
        Me.tsm_ADRINF.Text = "Adressinfo drucken"
        Me.tsm_ADRINF.ToolTipText = "Aktiviert: Nach jeder Position wird eine Legende der benutzten Adressen ausgegebe" & _
            "n (Druckgruppe=295)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(405, 6)
        '
        'tsm_DRUADR
        '
        Me.tsm_DRUADR.CheckOnClick = True
        Me.tsm_DRUADR.Name = "tsm_DRUADR"
        Me.tsm_DRUADR.Size = New System.Drawing.Size(408, 24)
        Me.tsm_DRUADR.Text = "Adresse drucken"
        '
        'tsm_DRUFOR
        '
        Me.tsm_DRUFOR.CheckOnClick = True
        Me.tsm_DRUFOR.Name = "tsm_DRUFOR"
        Me.tsm_DRUFOR.Size = New System.Drawing.Size(408, 24)
        Me.tsm_DRUFOR.Text = "Formelnummer drucken"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(405, 6)
        '
        'CB_ENDE
        '
        Me.CB_ENDE.CheckOnClick = True
        Me.CB_ENDE.Name = "CB_ENDE"
        Me.CB_ENDE.Size = New System.Drawing.Size(408, 24)
        Me.CB_ENDE.Text = "Das Programm nach dem Drucken 'nicht' beenden"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(405, 6)
        '
        'tsm_OZ
        '
        Me.tsm_OZ.CheckOnClick = True
        Me.tsm_OZ.Name = "tsm_OZ"
        Me.tsm_OZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_OZ.Size = New System.Drawing.Size(408, 24)
        Me.tsm_OZ.Text = "Verschiedene Positionsoptionen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(405, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(408, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.CheckOnClick = True
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.Size = New System.Drawing.Size(408, 24)
        Me.tsm_OZANZ.Text = "Aktuelle Druckposition anzeigen"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(405, 6)
        '
        'tsm_STUFE1
        '
        Me.tsm_STUFE1.CheckOnClick = True
        Me.tsm_STUFE1.Name = "tsm_STUFE1"
        Me.tsm_STUFE1.Size = New System.Drawing.Size(408, 24)
        Me.tsm_STUFE1.Text = "Stufe 1 drucken"
        Me.tsm_STUFE1.ToolTipText = "Aktiviert: Die Stufenüberschrift der Stufe 1 (=Titel) wird gedruckt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_STUFE2
        '
        Me.tsm_STUFE2.CheckOnClick = True
        Me.tsm_STUFE2.Name = "tsm_STUFE2"
        Me.tsm_STUFE2.Size = New System.Drawing.Size(408, 24)
        Me.tsm_STUFE2.Text = "Stufe 2 drucken"
        Me.tsm_STUFE2.ToolTipText = "Aktiviert: Die Stufenüberschrift der Stufe 2 wird gedruckt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_STUFE3
        '
        Me.tsm_STUFE3.CheckOnClick = True
        Me.tsm_STUFE3.Name = "tsm_STUFE3"
        Me.tsm_STUFE3.Size = New System.Drawing.Size(408, 24)
        Me.tsm_STUFE3.Text = "Stufe 3 drucken"
        Me.tsm_STUFE3.ToolTipText = "Aktiviert: Die Stufenüberschrift der Stufe 3 wird gedruckt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_STUFE4
        '
        Me.tsm_STUFE4.CheckOnClick = True
        Me.tsm_STUFE4.Name = "tsm_STUFE4"
        Me.tsm_STUFE4.Size = New System.Drawing.Size(408, 24)
        Me.tsm_STUFE4.Text = "Stufe 4 drucken"
        Me.tsm_STUFE4.ToolTipText = "Aktiviert: Die Stufenüberschrift der Stufe 4 wird gedruckt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(405, 6)
        '
        'tst_SLEEP
        '
        Me.tst_SLEEP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_SLEEP.Name = "tst_SLEEP"
        Me.tst_SLEEP.Size = New System.Drawing.Size(100, 27)
        Me.tst_SLEEP.ToolTipText = "Zeitverzögerung zwischen Verteilerwechsel [in Millisekunden]"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(405, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_KAL113, Me.ToolStripSeparator25, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator5, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 31)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL113
        '
        Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
        Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL113.Name = "tsb_KAL113"
        Me.tsb_KAL113.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = Global.BAR.My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = Global.BAR.My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(406, 737)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 302
        Me.F7.Text = "F7: Ende"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(6, 737)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(400, 25)
        Me.F5.TabIndex = 110
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'tsm_Menge_0
        '
        Me.tsm_Menge_0.CheckOnClick = True
        Me.tsm_Menge_0.Name = "tsm_Menge_0"
        Me.tsm_Menge_0.Size = New System.Drawing.Size(408, 24)
        Me.tsm_Menge_0.Text = "Auch Positionen mit Menge=0 drucken"
        Me.tsm_Menge_0.ToolTipText = "Aktiviert: Es werden auch Positionen ohne vorhandene Mengenermittlung gedruckt."
        '
        'tsm_MITKBZ1
        '
        Me.tsm_MITKBZ1.CheckOnClick = True
        Me.tsm_MITKBZ1.Name = "tsm_MITKBZ1"
        Me.tsm_MITKBZ1.Size = New System.Drawing.Size(408, 24)
        Me.tsm_MITKBZ1.Text = "Projektnummer mit Kurzbezeichnung 1 drucken"
        '
        'KAL370
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 810)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.UPB)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL370"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL370 - Druck Mengenermittlung"
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KOM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KOM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KOM3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_BL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SEITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GB_OPTIONEN.ResumeLayout(False)
        CType(Me.IBSuGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LIUEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DRANZ_PANEL.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox7.ResumeLayout(False)
        CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox5.ResumeLayout(False)
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADR_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADR_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_VT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AUS.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
