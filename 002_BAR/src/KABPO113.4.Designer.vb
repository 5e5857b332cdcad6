Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPO113))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuschlagsgruppe A,B,...,Z dieser Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ausgabe der Umsatzsteuer nach dieser Stufe", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Langtext der Position oder Vorbemerkungen [Index 1,2,...,999]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kalkulation gemäß Option", Infragistics.Win.ToolTipImage.Default, "Kalkulation", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("RTF Verarbeitung", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Notiz dieser Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kurztext der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen in den Referenzprojekten .  Die Eingabe '#' und Suchbegriff sucht nach " &
        "dem Schema: Beginnt mit...", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Position ist von der Mengenermittlung und dem Druck der Kalkulation ausg" &
        "eschlossen.", Infragistics.Win.ToolTipImage.Default, "Ausschluß", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Leistungsmenge für die Rechnungsschreibung.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nur dieser EP wird für die Rechnungsschreibung verwandt.", Infragistics.Win.ToolTipImage.Default, "EP Faktura", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der 'Ziel EP' oder Festpreis überschreibt den kalkulierten EP bei der Angebotsschreib" &
        "ung!", Infragistics.Win.ToolTipImage.Default, "Ziel EP", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopiert aus dem aktuellen LV die Position mit diesem Index", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Kurztext und Notizen 'Fett' anzeigen.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Langtext dieser Position wird bei der Angebotsschreibung gedruckt, auch" &
        " wenn ansonsten keine Langtexte gedruckt werden sollen.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Beim Drucken der Angebotsschreibung wird nach dieser Position eine Zwischen" &
        "summe ausgegeben [Druckgruppe '260' Felder: GP|KURZTEXT].", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart der Position.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Bei der Angebotsschreibung wird der EP dieser Position ohne die hinterle" &
        "gten Zuschläge für BGK, AGK und W+G ausgegeben!", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Doppelklick: Das Bild wird wieder ausgeblendet.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GR.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.DD_GR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GR.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance1.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GR.DisplayLayout.Override.ActiveRowAppearance = Appearance1
        Me.DD_GR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GR.DisplayLayout.Override.CellAppearance = Appearance3
        Me.DD_GR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GR.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance5.TextHAlignAsString = "Left"
        Me.DD_GR.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.DD_GR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.DD_GR.DisplayLayout.Override.RowAppearance = Appearance6
        Me.DD_GR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.DD_GR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_GR.iBSMerkmal01 = Nothing
        Me.DD_GR.iBSMerkmal02 = Nothing
        Me.DD_GR.Location = New System.Drawing.Point(120, 480)
        Me.DD_GR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GR.MaxLength = 1
        Me.DD_GR.Name = "DD_GR"
        Me.DD_GR.Size = New System.Drawing.Size(60, 22)
        Me.DD_GR.TabIndex = 21
        UltraToolTipInfo9.ToolTipText = "Zuschlagsgruppe A,B,...,Z dieser Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GR, UltraToolTipInfo9)
        Me.MW_AUS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MW_AUS.iBSMerkmal01 = Nothing
        Me.MW_AUS.iBSMerkmal02 = Nothing
        Me.MW_AUS.Location = New System.Drawing.Point(317, 420)
        Me.MW_AUS.Name = "MW_AUS"
        Me.MW_AUS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW_AUS.Size = New System.Drawing.Size(170, 30)
        Me.MW_AUS.TabIndex = 27
        Me.MW_AUS.Text = "Ausgabe USt"
        UltraToolTipInfo10.ToolTipText = "Ausgabe der Umsatzsteuer nach dieser Stufe"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW_AUS, UltraToolTipInfo10)
        Me.MW_AUS.UseVisualStyleBackColor = True
        Me.H_LANG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.H_LANG.AutoSize = False
        Me.H_LANG.iBSAutoSelect = True
        Me.H_LANG.iBSFNr = 0
        Me.H_LANG.iBSMerkmal01 = Nothing
        Me.H_LANG.iBSMerkmal02 = Nothing
        Me.H_LANG.iBSPruefStatus = Nothing
        Me.H_LANG.iBSSMOD_ok = False
        Me.H_LANG.Location = New System.Drawing.Point(9, 9)
        Me.H_LANG.Multiline = True
        Me.H_LANG.Name = "H_LANG"
        Me.H_LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.H_LANG.Size = New System.Drawing.Size(360, 736)
        Me.H_LANG.TabIndex = 31
        UltraToolTipInfo11.ToolTipText = "Langtext der Position oder Vorbemerkungen [Index 1,2,...,999]"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_LANG, UltraToolTipInfo11)
        Me.CB_ERMO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ERMO.iBSMerkmal01 = Nothing
        Me.CB_ERMO.iBSMerkmal02 = Nothing
        Me.CB_ERMO.Location = New System.Drawing.Point(726, 8)
        Me.CB_ERMO.Name = "CB_ERMO"
        Me.CB_ERMO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ERMO.Size = New System.Drawing.Size(150, 30)
        Me.CB_ERMO.TabIndex = 851
        Me.CB_ERMO.Text = "Erfassungsmodus"
        UltraToolTipInfo37.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo37.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ERMO, UltraToolTipInfo37)
        Me.CB_ERMO.UseVisualStyleBackColor = True
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.Location = New System.Drawing.Point(509, 878)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(150, 25)
        Me.F4.TabIndex = 296
        Me.F4.Text = "F4: Kalkulation"
        UltraToolTipInfo28.ToolTipText = "Kalkulation gemäß Option"
        UltraToolTipInfo28.ToolTipTitle = "Kalkulation"
        Me.UTOOLTIP.SetUltraToolTip(Me.F4, UltraToolTipInfo28)
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(53, 878)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(150, 25)
        Me.F1.TabIndex = 297
        Me.F1.Text = "F1: Langtext"
        UltraToolTipInfo29.ToolTipText = "RTF Verarbeitung"
        UltraToolTipInfo29.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo29)
        Me.NOTIZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance10
        Me.NOTIZ.AutoSize = False
        Me.NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.iBSAutoSelect = True
        Me.NOTIZ.iBSFNr = 0
        Me.NOTIZ.iBSMerkmal01 = Nothing
        Me.NOTIZ.iBSMerkmal02 = Nothing
        Me.NOTIZ.iBSPruefStatus = Nothing
        Me.NOTIZ.iBSSMOD_ok = False
        Me.NOTIZ.Location = New System.Drawing.Point(10, 564)
        Me.NOTIZ.MaxLength = 0
        Me.NOTIZ.Multiline = True
        Me.NOTIZ.Name = "NOTIZ"
        Me.NOTIZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.NOTIZ.Size = New System.Drawing.Size(478, 180)
        Me.NOTIZ.TabIndex = 22
        UltraToolTipInfo30.ToolTipText = "Notiz dieser Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.NOTIZ, UltraToolTipInfo30)
        Me.H_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_TEXT.AutoSize = False
        Me.H_TEXT.iBSAutoSelect = True
        Me.H_TEXT.iBSFNr = 0
        Me.H_TEXT.iBSMerkmal01 = Nothing
        Me.H_TEXT.iBSMerkmal02 = Nothing
        Me.H_TEXT.iBSPruefStatus = Nothing
        Me.H_TEXT.iBSSMOD_ok = False
        Me.H_TEXT.Location = New System.Drawing.Point(10, 50)
        Me.H_TEXT.MaxLength = 255
        Me.H_TEXT.Multiline = True
        Me.H_TEXT.Name = "H_TEXT"
        Me.H_TEXT.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.H_TEXT.Size = New System.Drawing.Size(478, 175)
        Me.H_TEXT.TabIndex = 13
        UltraToolTipInfo31.ToolTipText = "Kurztext der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TEXT, UltraToolTipInfo31)
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(3, 878)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(23, 25)
        Me.SUEIN.TabIndex = 289
        UltraToolTipInfo32.ToolTipText = "Dynamisches Suchen in den Referenzprojekten .  Die Eingabe '#' und Suchbegriff suc" &
    "ht nach dem Schema: Beginnt mit..."
        UltraToolTipInfo32.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo32)
        Me.SUEIN.WordWrap = False
        Me.CB_MAS_AUS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MAS_AUS.iBSMerkmal01 = Nothing
        Me.CB_MAS_AUS.iBSMerkmal02 = Nothing
        Me.CB_MAS_AUS.Location = New System.Drawing.Point(317, 450)
        Me.CB_MAS_AUS.Name = "CB_MAS_AUS"
        Me.CB_MAS_AUS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MAS_AUS.Size = New System.Drawing.Size(170, 30)
        Me.CB_MAS_AUS.TabIndex = 27
        Me.CB_MAS_AUS.Text = "Ausschluß"
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Diese Position ist von der Mengenermittlung und dem Druck der Kalkulat" &
    "ion ausgeschlossen."
        UltraToolTipInfo25.ToolTipTitle = "Ausschluß"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MAS_AUS, UltraToolTipInfo25)
        Me.CB_MAS_AUS.UseVisualStyleBackColor = True
        Me.SF_MENGE.AutoSize = False
        Me.SF_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SF_MENGE.iBSAutoSelect = True
        Me.SF_MENGE.iBSFNr = 0
        Me.SF_MENGE.iBSMerkmal01 = Nothing
        Me.SF_MENGE.iBSMerkmal02 = Nothing
        Me.SF_MENGE.iBSPruefStatus = Nothing
        Me.SF_MENGE.iBSSMOD_ok = False
        Me.SF_MENGE.Location = New System.Drawing.Point(240, 356)
        Me.SF_MENGE.MaskInput = "-nnn,nnn,nnn.nnn"
        Me.SF_MENGE.Name = "SF_MENGE"
        Me.SF_MENGE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SF_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.SF_MENGE.TabIndex = 855
        Me.SF_MENGE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo24.ToolTipText = "Die Leistungsmenge für die Rechnungsschreibung."
        Me.UTOOLTIP.SetUltraToolTip(Me.SF_MENGE, UltraToolTipInfo24)
        Me.EP_FAK.AutoSize = False
        Me.EP_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_FAK.iBSAutoSelect = True
        Me.EP_FAK.iBSFNr = 0
        Me.EP_FAK.iBSMerkmal01 = Nothing
        Me.EP_FAK.iBSMerkmal02 = Nothing
        Me.EP_FAK.iBSPruefStatus = Nothing
        Me.EP_FAK.iBSSMOD_ok = False
        Me.EP_FAK.Location = New System.Drawing.Point(120, 356)
        Me.EP_FAK.MaskInput = "-nnn,nnn,nnn.nn"
        Me.EP_FAK.Name = "EP_FAK"
        Me.EP_FAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.EP_FAK.Size = New System.Drawing.Size(120, 25)
        Me.EP_FAK.TabIndex = 17
        Me.EP_FAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo4.ToolTipText = "Nur dieser EP wird für die Rechnungsschreibung verwandt."
        UltraToolTipInfo4.ToolTipTitle = "EP Faktura"
        Me.UTOOLTIP.SetUltraToolTip(Me.EP_FAK, UltraToolTipInfo4)
        Me.EP_ZIEL.AutoSize = False
        Me.EP_ZIEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_ZIEL.iBSAutoSelect = True
        Me.EP_ZIEL.iBSFNr = 0
        Me.EP_ZIEL.iBSMerkmal01 = Nothing
        Me.EP_ZIEL.iBSMerkmal02 = Nothing
        Me.EP_ZIEL.iBSPruefStatus = Nothing
        Me.EP_ZIEL.iBSSMOD_ok = False
        Me.EP_ZIEL.Location = New System.Drawing.Point(120, 330)
        Me.EP_ZIEL.MaskInput = "-nnn,nnn,nnn.nn"
        Me.EP_ZIEL.Name = "EP_ZIEL"
        Me.EP_ZIEL.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.EP_ZIEL.Size = New System.Drawing.Size(120, 25)
        Me.EP_ZIEL.TabIndex = 16
        Me.EP_ZIEL.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo2.ToolTipText = "Der 'Ziel EP' oder Festpreis überschreibt den kalkulierten EP bei der Angebotssch" &
    "reibung!"
        UltraToolTipInfo2.ToolTipTitle = "Ziel EP"
        Me.UTOOLTIP.SetUltraToolTip(Me.EP_ZIEL, UltraToolTipInfo2)
        Me.LFNR.AutoSize = False
        Me.LFNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LFNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LFNR.iBSAutoSelect = False
        Me.LFNR.iBSFNr = 0
        Me.LFNR.iBSMerkmal01 = Nothing
        Me.LFNR.iBSMerkmal02 = Nothing
        Me.LFNR.iBSPruefStatus = Nothing
        Me.LFNR.iBSSMOD_ok = False
        Me.LFNR.Location = New System.Drawing.Point(154, 2)
        Me.LFNR.MaxLength = 5
        Me.LFNR.Name = "LFNR"
        Me.LFNR.Size = New System.Drawing.Size(40, 25)
        Me.LFNR.TabIndex = 12
        UltraToolTipInfo35.ToolTipText = "Kopiert aus dem aktuellen LV die Position mit diesem Index"
        Me.UTOOLTIP.SetUltraToolTip(Me.LFNR, UltraToolTipInfo35)
        Me.LFNR.Visible = False
        Me.CB_FETT.iBSMerkmal01 = Nothing
        Me.CB_FETT.iBSMerkmal02 = Nothing
        Me.CB_FETT.Location = New System.Drawing.Point(259, 262)
        Me.CB_FETT.Name = "CB_FETT"
        Me.CB_FETT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FETT.Size = New System.Drawing.Size(20, 30)
        Me.CB_FETT.TabIndex = 857
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Kurztext und Notizen 'Fett' anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FETT, UltraToolTipInfo5)
        Me.CB_FETT.UseVisualStyleBackColor = True
        Me.CB_SCHRITT.iBSMerkmal01 = Nothing
        Me.CB_SCHRITT.iBSMerkmal02 = Nothing
        Me.CB_SCHRITT.Location = New System.Drawing.Point(570, 11)
        Me.CB_SCHRITT.Name = "CB_SCHRITT"
        Me.CB_SCHRITT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SCHRITT.Size = New System.Drawing.Size(20, 25)
        Me.CB_SCHRITT.TabIndex = 858
        UltraToolTipInfo36.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo36.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SCHRITT, UltraToolTipInfo36)
        Me.CB_SCHRITT.UseVisualStyleBackColor = True
        Me.CB_KZLT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KZLT.iBSMerkmal01 = Nothing
        Me.CB_KZLT.iBSMerkmal02 = Nothing
        Me.CB_KZLT.Location = New System.Drawing.Point(357, 480)
        Me.CB_KZLT.Name = "CB_KZLT"
        Me.CB_KZLT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZLT.Size = New System.Drawing.Size(130, 30)
        Me.CB_KZLT.TabIndex = 858
        Me.CB_KZLT.Text = "KZ Langtext"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Der Langtext dieser Position wird bei der Angebotsschreibung gedruckt," &
    " auch wenn ansonsten keine Langtexte gedruckt werden sollen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZLT, UltraToolTipInfo1)
        Me.CB_KZLT.UseVisualStyleBackColor = True
        Me.ANZ_HT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_HT.AutoSize = False
        Me.ANZ_HT.iBSAutoSelect = False
        Me.ANZ_HT.iBSFNr = 0
        Me.ANZ_HT.iBSMerkmal01 = Nothing
        Me.ANZ_HT.iBSMerkmal02 = Nothing
        Me.ANZ_HT.iBSPruefStatus = Nothing
        Me.ANZ_HT.iBSSMOD_ok = False
        Me.ANZ_HT.Location = New System.Drawing.Point(1215, 7)
        Me.ANZ_HT.Name = "ANZ_HT"
        Me.ANZ_HT.ReadOnly = True
        Me.ANZ_HT.Size = New System.Drawing.Size(35, 25)
        Me.ANZ_HT.TabIndex = 281
        Me.ANZ_HT.TabStop = False
        UltraToolTipInfo38.ToolTipTextFormatted = "Anzahl aller <span style=""text-decoration:underline;"">Hinweistextpositionen</span> d" &
    "es Projektes [Ohne Stufen]."
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_HT, UltraToolTipInfo38)
        Me.CB_ZWISU.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ZWISU.iBSMerkmal01 = Nothing
        Me.CB_ZWISU.iBSMerkmal02 = Nothing
        Me.CB_ZWISU.Location = New System.Drawing.Point(194, 480)
        Me.CB_ZWISU.Name = "CB_ZWISU"
        Me.CB_ZWISU.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZWISU.Size = New System.Drawing.Size(170, 30)
        Me.CB_ZWISU.TabIndex = 859
        Me.CB_ZWISU.Text = "KZ Zwischensumme"
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Beim Drucken der Angebotsschreibung wird nach dieser Position eine Zw" &
    "ischensumme ausgegeben [Druckgruppe '260' Felder: GP|KURZTEXT]."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZWISU, UltraToolTipInfo14)
        Me.CB_ZWISU.UseVisualStyleBackColor = True
        Me.DD_PAneu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_PAneu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_PAneu.FormattingEnabled = True
        Me.DD_PAneu.Location = New System.Drawing.Point(119, 233)
        Me.DD_PAneu.Name = "DD_PAneu"
        Me.DD_PAneu.Size = New System.Drawing.Size(369, 21)
        Me.DD_PAneu.TabIndex = 14
        UltraToolTipInfo6.ToolTipText = "Positionsart der Position."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_PAneu, UltraToolTipInfo6)
        Me.CB_ZFREI.iBSMerkmal01 = Nothing
        Me.CB_ZFREI.iBSMerkmal02 = Nothing
        Me.CB_ZFREI.Location = New System.Drawing.Point(243, 299)
        Me.CB_ZFREI.Name = "CB_ZFREI"
        Me.CB_ZFREI.Size = New System.Drawing.Size(120, 30)
        Me.CB_ZFREI.TabIndex = 862
        Me.CB_ZFREI.Text = "Zuschlagsfrei"
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Bei der Angebotsschreibung wird der EP dieser Position ohne die hinter" &
    "legten Zuschläge für BGK, AGK und W+G ausgegeben!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZFREI, UltraToolTipInfo18)
        Me.CB_ZFREI.UseVisualStyleBackColor = True
        Me.PIBOX.Location = New System.Drawing.Point(36, 89)
        Me.PIBOX.Name = "PIBOX"
        Me.PIBOX.Size = New System.Drawing.Size(288, 180)
        Me.PIBOX.TabIndex = 822
        Me.PIBOX.TabStop = False
        UltraToolTipInfo16.ToolTipText = "Doppelklick: Das Bild wird wieder ausgeblendet."
        Me.UTOOLTIP.SetUltraToolTip(Me.PIBOX, UltraToolTipInfo16)
        Me.PIBOX.Visible = False
        Me.B_GRAFIK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GRAFIK.Image = CType(resources.GetObject("B_GRAFIK.Image"), System.Drawing.Image)
        Me.B_GRAFIK.Location = New System.Drawing.Point(460, 511)
        Me.B_GRAFIK.Name = "B_GRAFIK"
        Me.B_GRAFIK.Size = New System.Drawing.Size(27, 25)
        Me.B_GRAFIK.TabIndex = 864
        UltraToolTipInfo17.ToolTipTextFormatted = "Grafikdatei suchen und übernehmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GRAFIK, UltraToolTipInfo17)
        Me.B_GRAFIK.UseVisualStyleBackColor = True
        Me.GRAFIK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRAFIK.AutoSize = False
        Me.GRAFIK.iBSAutoSelect = True
        Me.GRAFIK.iBSFNr = 0
        Me.GRAFIK.iBSMerkmal01 = Nothing
        Me.GRAFIK.iBSMerkmal02 = Nothing
        Me.GRAFIK.iBSPruefStatus = Nothing
        Me.GRAFIK.iBSSMOD_ok = False
        Me.GRAFIK.Location = New System.Drawing.Point(120, 511)
        Me.GRAFIK.MaxLength = 255
        Me.GRAFIK.Name = "GRAFIK"
        Me.GRAFIK.Size = New System.Drawing.Size(300, 25)
        Me.GRAFIK.TabIndex = 22
        Me.GRAFIK.TabStop = False
        UltraToolTipInfo13.ToolTipTextFormatted = "Pfadname der Grafikdatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.GRAFIK, UltraToolTipInfo13)
        Me.GRAFIK.WordWrap = False
        Me.GESAMT_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance11.TextHAlignAsString = "Right"
        Me.GESAMT_B.Appearance = Appearance11
        Me.GESAMT_B.AutoSize = False
        Me.GESAMT_B.BackColor = System.Drawing.Color.White
        Me.GESAMT_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_B.iBSAutoSelect = False
        Me.GESAMT_B.iBSFNr = 0
        Me.GESAMT_B.iBSMerkmal01 = Nothing
        Me.GESAMT_B.iBSMerkmal02 = Nothing
        Me.GESAMT_B.iBSPruefStatus = Nothing
        Me.GESAMT_B.iBSSMOD_ok = False
        Me.GESAMT_B.Location = New System.Drawing.Point(1010, 7)
        Me.GESAMT_B.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_B.Name = "GESAMT_B"
        Me.GESAMT_B.ReadOnly = True
        Me.GESAMT_B.Size = New System.Drawing.Size(160, 25)
        Me.GESAMT_B.TabIndex = 286
        UltraToolTipInfo7.ToolTipTextFormatted = "Gesamtsumme des Projektes (Nettoangebotssumme ohne evtl. vorhandene prozentuale Z" &
    "uschläge | Abzüge der Stufen bzw. Positionen!)"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_B, UltraToolTipInfo7)
        Me.SUPOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUPOS.AutoSize = False
        Me.SUPOS.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUPOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUPOS.iBSMerkmal01 = Nothing
        Me.SUPOS.iBSMerkmal02 = Nothing
        Me.SUPOS.Location = New System.Drawing.Point(33, 878)
        Me.SUPOS.MaxLength = 9
        Me.SUPOS.Name = "SUPOS"
        Me.SUPOS.Size = New System.Drawing.Size(20, 25)
        Me.SUPOS.TabIndex = 825
        UltraToolTipInfo12.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.SUPOS, UltraToolTipInfo12)
        Me.SUPOS.Visible = False
        Me.GRAFIK_GRAD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRAFIK_GRAD.AutoSize = False
        Me.GRAFIK_GRAD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GRAFIK_GRAD.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRAFIK_GRAD.iBSAutoSelect = False
        Me.GRAFIK_GRAD.iBSFNr = 0
        Me.GRAFIK_GRAD.iBSMerkmal01 = Nothing
        Me.GRAFIK_GRAD.iBSMerkmal02 = Nothing
        Me.GRAFIK_GRAD.iBSPruefStatus = Nothing
        Me.GRAFIK_GRAD.iBSSMOD_ok = False
        Me.GRAFIK_GRAD.Location = New System.Drawing.Point(420, 511)
        Me.GRAFIK_GRAD.MaxLength = 5
        Me.GRAFIK_GRAD.Name = "GRAFIK_GRAD"
        Me.GRAFIK_GRAD.Size = New System.Drawing.Size(40, 25)
        Me.GRAFIK_GRAD.TabIndex = 23
        UltraToolTipInfo34.ToolTipTextFormatted = "Um diese Gradzahl wird die Grafik gedreht (0...360)."
        Me.UTOOLTIP.SetUltraToolTip(Me.GRAFIK_GRAD, UltraToolTipInfo34)
        Me.PROZENT.AutoSize = False
        Me.PROZENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROZENT.iBSAutoSelect = True
        Me.PROZENT.iBSFNr = 0
        Me.PROZENT.iBSMerkmal01 = Nothing
        Me.PROZENT.iBSMerkmal02 = Nothing
        Me.PROZENT.iBSPruefStatus = Nothing
        Me.PROZENT.iBSSMOD_ok = False
        Me.PROZENT.Location = New System.Drawing.Point(120, 394)
        Me.PROZENT.MaskInput = "-nnn,nnn.nnnn"
        Me.PROZENT.Name = "PROZENT"
        Me.PROZENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.PROZENT.Size = New System.Drawing.Size(120, 25)
        Me.PROZENT.TabIndex = 18
        Me.PROZENT.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo22.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo25.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.PROZENT, UltraToolTipInfo22)
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(258, 1100)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(75, 23)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SUPOS)
        Me.Panel1.Controls.Add(Me.SUEIN)
        Me.Panel1.Controls.Add(Me.F1)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.F11)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.F12)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F6)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.F3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1269, 908)
        Me.Panel1.TabIndex = 283
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 878)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(7, 49)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        'SPLITTER_VER.Panel1
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HLI)
        'SPLITTER_VER.Panel2
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PO)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_OZ)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1260, 825)
        Me.SPLITTER_VER.SplitterDistance = 358
        Me.SPLITTER_VER.TabIndex = 286
        Me.SPLITTER_VER.TabStop = False
        Me.SPLITTER_HLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HLI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HLI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HLI.Name = "SPLITTER_HLI"
        Me.SPLITTER_HLI.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SPLITTER_HLI.Panel1
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.FIANZ)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.DRANZ)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.POAUS_Panel)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.DRANZ_PANEL)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.OZANZ)
        'SPLITTER_HLI.Panel2
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.SPLITTER_HL2)
        Me.SPLITTER_HLI.Size = New System.Drawing.Size(358, 821)
        Me.SPLITTER_HLI.SplitterDistance = 544
        Me.SPLITTER_HLI.TabIndex = 0
        Me.SPLITTER_HLI.TabStop = False
        Me.FIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FIANZ.DisplayLayout.Appearance = Appearance12
        Me.FIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.GroupByBox.Appearance = Appearance13
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance14
        Me.FIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
        Me.FIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance18
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Appearance19.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FIANZ.DisplayLayout.Override.CellAppearance = Appearance19
        Me.FIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance20.BackColor = System.Drawing.SystemColors.Control
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance20
        Appearance21.TextHAlignAsString = "Left"
        Me.FIANZ.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.FIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Me.FIANZ.DisplayLayout.Override.RowAppearance = Appearance22
        Me.FIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance23
        Me.FIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    End Sub
End Class
