Imports CYLARIA.ENTW.iBS.iBSControlsNG2

Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()

        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RowAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TemplateAddRowAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Druckstart", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350))
        Appearance1.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance1
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        RowAppearance.BackColor = System.Drawing.SystemColors.Window
        RowAppearance.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = RowAppearance
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        TemplateAddRowAppearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = TemplateAddRowAppearance
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(6, 683)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(350, 25)
        Me.DD_DV.TabIndex = 60
        Me.DD_DV.TabStop = False
        UltraToolTipInfo14.ToolTipTextFormatted = "Druckvorlagenverzeichnis."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DV, UltraToolTipInfo14)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(6, 737)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(350, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(935, 737)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(400, 25)
        Me.F8.TabIndex = 70
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo15.ToolTipTextFormatted = "Starten des Ausdruckes [Abbruch mit F7!]"
        UltraToolTipInfo15.ToolTipTitle = "Druckstart"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo15)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(382, 737)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(133, 25)
        Me.F3.TabIndex = 73
        Me.F3.Text = "F3: Neu"
        UltraToolTipInfo16.ToolTipTextFormatted = "Neue Rechnungsnummer aus dem <span style=""text-decoration:underline;"">aktivierten" &
    "</span> Belegkreis ermitteln und anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo16)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(815, 737)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 300
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo17.ToolTipTextFormatted = "Beenden des Programmes."
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo17)
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(515, 737)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(300, 25)
        Me.F5.TabIndex = 844
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        UltraToolTipInfo18.ToolTipTextFormatted = "Bearbeiten der Druckvorlage."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo18)
        Me.F5.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsmASKText, Me.tsm_MTEXTE, Me.tsm_BD, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2, Me.tscb_BANK})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1342, 27)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tsm_KABAD111, Me.tsm_KABXR111, Me.tsm_KABSB111, Me.tsm_KABKT111, Me.ToolStripSeparator56, Me.tsm_KASBK008, Me.tsm_KASTX009, Me.ToolStripSeparator6, Me.tsm_ENDE1, Me.ToolStripSeparator55})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 23)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_KABAD111
        '
        Me.tsm_KABAD111.Name = "tsm_KABAD111"
        Me.tsm_KABAD111.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KABAD111.Text = "Auftragsdaten"
        Me.tsm_KABAD111.ToolTipText = "Verwalten der 'Auftragsdaten' des Projektes. (Kostenstellen, XRechnungsdaten...)."
        '
        'tsm_KABXR111
        '
        Me.tsm_KABXR111.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABXR111.Name = "tsm_KABXR111"
        Me.tsm_KABXR111.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KABXR111.Text = "&XRechnung | ZUGFeRD"
        Me.tsm_KABXR111.ToolTipText = "Eingabe der Daten für XRechnung und ZUGFeRD"
        '
        'tsm_KABSB111
        '
        Me.tsm_KABSB111.Name = "tsm_KABSB111"
        Me.tsm_KABSB111.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KABSB111.Text = "Nachlässe"
        Me.tsm_KABSB111.ToolTipText = "Verwalten der 'Nachlässe' des Projektes."
        '
        'tsm_KABKT111
        '
        Me.tsm_KABKT111.Name = "tsm_KABKT111"
        Me.tsm_KABKT111.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KABKT111.Text = "Kostenträger"
        Me.tsm_KABKT111.ToolTipText = "Verwalten der Projektkostenträger."
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_KASBK008
        '
        Me.tsm_KASBK008.Name = "tsm_KASBK008"
        Me.tsm_KASBK008.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KASBK008.Text = "&Belegkreise"
        Me.tsm_KASBK008.ToolTipText = "Anlegen, Ändern von Belegkreisen"
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KASTX009.Text = "Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_ENDE1
        '
        Me.tsm_ENDE1.Image = CType(resources.GetObject("tsm_ENDE1.Image"), System.Drawing.Image)
        Me.tsm_ENDE1.Name = "tsm_ENDE1"
        Me.tsm_ENDE1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE1.Size = New System.Drawing.Size(194, 22)
        Me.tsm_ENDE1.Text = "&Beenden (ESC)"
        Me.tsm_ENDE1.ToolTipText = "Programmende"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator40, Me.tsm_SOLLIST, Me.tsm_KABAZ111, Me.ToolStripSeparator13, Me.tsm_VONBIS, Me.tsm_TBNR, Me.tsm_VT, Me.tsm_REANZ, Me.ToolStripSeparator38, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator50})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 23)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(270, 6)
        '
        'tsm_SOLLIST
        '
        Me.tsm_SOLLIST.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_IST, Me.tsm_HER, Me.ToolStripSeparator22, Me.tsm_MAKRO, Me.ToolStripSeparator52, Me.tsm_PDF, Me.ToolStripSeparator32, Me.tsb_BVON, Me.tsb_BBIS, Me.ToolStripSeparator51})
        Me.tsm_SOLLIST.Name = "tsm_SOLLIST"
        Me.tsm_SOLLIST.Size = New System.Drawing.Size(273, 22)
        Me.tsm_SOLLIST.Text = "Mengen Soll/Istvergleich"
        Me.tsm_SOLLIST.ToolTipText = "Mengen Soll/Istvergleich ermitteln und nach Excel exportieren"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_IST
        '
        Me.tsm_IST.CheckOnClick = True
        Me.tsm_IST.Name = "tsm_IST"
        Me.tsm_IST.Size = New System.Drawing.Size(230, 22)
        Me.tsm_IST.Text = "Nur Istmengen > 0 auswerten"
        Me.tsm_IST.ToolTipText = "Aktiviert: Es werden nur Positionen mit vorhandener Mengenermittlung ausgegeben." &
    ""
        '
        'tsm_HER
        '
        Me.tsm_HER.CheckOnClick = True
        Me.tsm_HER.Name = "tsm_HER"
        Me.tsm_HER.Size = New System.Drawing.Size(230, 22)
        Me.tsm_HER.Text = "Mengenherkunft ausweisen"
        Me.tsm_HER.ToolTipText = "Aktiviert: Es wird ausgegeben, wo die Menge der Position eingegeben wurde."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_MAKRO
        '
        Me.tsm_MAKRO.CheckOnClick = True
        Me.tsm_MAKRO.Name = "tsm_MAKRO"
        Me.tsm_MAKRO.Size = New System.Drawing.Size(230, 22)
        Me.tsm_MAKRO.Text = "Excelmakro verwenden"
        Me.tsm_MAKRO.ToolTipText = "Aktiviert: Das Excelmakro 'KASEX373' wird zur Verarbeitung benutzt."
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_PDF
        '
        Me.tsm_PDF.CheckOnClick = True
        Me.tsm_PDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator54, Me.tsm_PDF_1, Me.ToolStripSeparator53})
        Me.tsm_PDF.Name = "tsm_PDF"
        Me.tsm_PDF.Size = New System.Drawing.Size(230, 22)
        Me.tsm_PDF.Text = "Ausgabe PDF"
        Me.tsm_PDF.ToolTipText = "Aktiviert: Statt Excel erfolgt die Ausgabe im PDF Format."
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(160, 6)
        '
        'tsm_PDF_1
        '
        Me.tsm_PDF_1.CheckOnClick = True
        Me.tsm_PDF_1.Name = "tsm_PDF_1"
        Me.tsm_PDF_1.Size = New System.Drawing.Size(163, 22)
        Me.tsm_PDF_1.Text = "Kurztext einzeilig"
        Me.tsm_PDF_1.ToolTipText = "Aktiviert: Der Kurztext der Position wird einzeilig ausgegeben [max. 40 Stellen]!" &
    ""
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(160, 6)
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(227, 6)
        '
        'tsb_BVON
        '
        Me.tsb_BVON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tsb_BVON.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_BVON.MaxLength = 10
        Me.tsb_BVON.Name = "tsb_BVON"
        Me.tsb_BVON.Size = New System.Drawing.Size(100, 23)
        Me.tsb_BVON.ToolTipText = "Aufmaßblatt Von"
        '
        'tsb_BBIS
        '
        Me.tsb_BBIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tsb_BBIS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_BBIS.MaxLength = 10
        Me.tsb_BBIS.Name = "tsb_BBIS"
        Me.tsb_BBIS.Size = New System.Drawing.Size(100, 23)
        Me.tsb_BBIS.ToolTipText = "Aufmaßblatt Bis"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_KABAZ111
        '
        Me.tsm_KABAZ111.Name = "tsm_KABAZ111"
        Me.tsm_KABAZ111.Size = New System.Drawing.Size(273, 22)
        Me.tsm_KABAZ111.Text = "Rechnungsauswertungen"
        Me.tsm_KABAZ111.ToolTipText = "Die Rechnungsverwaltung wird aufgerufen zur weiteren Auswertung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(270, 6)
        '
        'tsm_VONBIS
        '
        Me.tsm_VONBIS.Image = My.Resources.Resources.ref_16
        Me.tsm_VONBIS.Name = "tsm_VONBIS"
        Me.tsm_VONBIS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_VONBIS.Size = New System.Drawing.Size(273, 22)
        Me.tsm_VONBIS.Text = "Eingabe Position Von/Bis"
        '
        'tsm_TBNR
        '
        Me.tsm_TBNR.Name = "tsm_TBNR"
        Me.tsm_TBNR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_TBNR.Size = New System.Drawing.Size(273, 22)
        Me.tsm_TBNR.Text = "Eingabe Textbausteinnummer"
        '
        'tsm_VT
        '
        Me.tsm_VT.Name = "tsm_VT"
        Me.tsm_VT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_VT.Size = New System.Drawing.Size(273, 22)
        Me.tsm_VT.Text = "Verteilerliste"
        '
        'tsm_REANZ
        '
        Me.tsm_REANZ.Name = "tsm_REANZ"
        Me.tsm_REANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_REANZ.Size = New System.Drawing.Size(273, 22)
        Me.tsm_REANZ.Text = "Liste der &Rechnungen"
        Me.tsm_REANZ.ToolTipText = "Anzeige aller Rechnungen dieses Projektes."
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(270, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(273, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(270, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(273, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(273, 22)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(270, 6)
        '
        'tsmASKText
        '
        Me.tsmASKText.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator41, Me.tst_P13, Me.tst_P14, Me.ToolStripSeparator10, Me.tst_BLATT, Me.tst_PROJEKT, Me.ToolStripSeparator11})
        Me.tsmASKText.Name = "tsmASKText"
        Me.tsmASKText.Size = New System.Drawing.Size(102, 23)
        Me.tsmASKText.Text = "&Konstante Texte"
        Me.tsmASKText.ToolTipText = "Konstante Texte für §13 und §14"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(657, 6)
        '
        'tst_P13
        '
        Me.tst_P13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_P13.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_P13.ForeColor = System.Drawing.Color.Blue
        Me.tst_P13.MaxLength = 255
        Me.tst_P13.Name = "tst_P13"
        Me.tst_P13.Size = New System.Drawing.Size(600, 23)
        Me.tst_P13.ToolTipText = "Geben Sie hier Ihren Standardtext für §13 ein"
        '
        'tst_P14
        '
        Me.tst_P14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_P14.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_P14.ForeColor = System.Drawing.Color.Blue
        Me.tst_P14.MaxLength = 255
        Me.tst_P14.Name = "tst_P14"
        Me.tst_P14.Size = New System.Drawing.Size(600, 23)
        Me.tst_P14.ToolTipText = "Geben Sie hier Ihren Standardtext für §14 ein [Schwarzarbeitsbekämpfungsgesetz]"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(657, 6)
        '
        'tst_BLATT
        '
        Me.tst_BLATT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_BLATT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_BLATT.ForeColor = System.Drawing.Color.Blue
        Me.tst_BLATT.MaxLength = 255
        Me.tst_BLATT.Name = "tst_BLATT"
        Me.tst_BLATT.Size = New System.Drawing.Size(200, 23)
        Me.tst_BLATT.ToolTipText = "Blattrechnungen: Standardtext vor der Betreffzeile 1, z.B. Betreff."
        '
        'tst_PROJEKT
        '
        Me.tst_PROJEKT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_PROJEKT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_PROJEKT.ForeColor = System.Drawing.Color.Blue
        Me.tst_PROJEKT.MaxLength = 255
        Me.tst_PROJEKT.Name = "tst_PROJEKT"
        Me.tst_PROJEKT.Size = New System.Drawing.Size(200, 23)
        Me.tst_PROJEKT.ToolTipText = "Sonstige Rechnungen: Standardtext vor der Projektkurzbezeichnung 1 z.B. Projekt."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(657, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator42, Me.tst_Belegnummer, Me.ToolStripSeparator44, Me.tst_Ausführung, Me.tst_UnserZeichen, Me.tst_Überschrift, Me.tst_Kommentar, Me.ToolStripSeparator43})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(86, 23)
        Me.tsm_MTEXTE.Text = "&Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Belegnummer
        '
        Me.tst_Belegnummer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Belegnummer.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Belegnummer.ForeColor = System.Drawing.Color.Blue
        Me.tst_Belegnummer.MaxLength = 50
        Me.tst_Belegnummer.Name = "tst_Belegnummer"
        Me.tst_Belegnummer.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Ausführung
        '
        Me.tst_Ausführung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Ausführung.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Ausführung.ForeColor = System.Drawing.Color.Blue
        Me.tst_Ausführung.MaxLength = 50
        Me.tst_Ausführung.Name = "tst_Ausführung"
        Me.tst_Ausführung.Size = New System.Drawing.Size(200, 21)
        '
        'tst_UnserZeichen
        '
        Me.tst_UnserZeichen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_UnserZeichen.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_UnserZeichen.ForeColor = System.Drawing.Color.Blue
        Me.tst_UnserZeichen.MaxLength = 50
        Me.tst_UnserZeichen.Name = "tst_UnserZeichen"
        Me.tst_UnserZeichen.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Überschrift
        '
        Me.tst_Überschrift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Überschrift.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Überschrift.ForeColor = System.Drawing.Color.Blue
        Me.tst_Überschrift.MaxLength = 50
        Me.tst_Überschrift.Name = "tst_Überschrift"
        Me.tst_Überschrift.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Kommentar
        '
        Me.tst_Kommentar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kommentar.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kommentar.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kommentar.MaxLength = 50
        Me.tst_Kommentar.Name = "tst_Kommentar"
        Me.tst_Kommentar.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_BD
        '
        Me.tsm_BD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator45, Me.tsm_BUCHEN, Me.ToolStripSeparator16, Me.tsm_BD_BA, Me.tsm_BD_BK, Me.ToolStripSeparator15, Me.tsm_BD_FA, Me.ToolStripSeparator21})
        Me.tsm_BD.Name = "tsm_BD"
        Me.tsm_BD.Size = New System.Drawing.Size(102, 23)
        Me.tsm_BD.Text = "&Buchungsdaten"
        Me.tsm_BD.ToolTipText = "Daten zur Übergabe an die FiBu [Belegarten...]"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_BUCHEN
        '
        Me.tsm_BUCHEN.CheckOnClick = True
        Me.tsm_BUCHEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BUCHEN_SEQ})
        Me.tsm_BUCHEN.Name = "tsm_BUCHEN"
        Me.tsm_BUCHEN.Size = New System.Drawing.Size(194, 22)
        Me.tsm_BUCHEN.Text = "Buchungssatz erstellen"
        Me.tsm_BUCHEN.ToolTipText = "Aktiviert: Nach dem Rechnungsdruck kann -per Abfrage- ein Buchungssatz für die Fi" &
    "nanzbuchhaltung erstellt werden."
        '
        'tsm_BUCHEN_SEQ
        '
        Me.tsm_BUCHEN_SEQ.CheckOnClick = True
        Me.tsm_BUCHEN_SEQ.Name = "tsm_BUCHEN_SEQ"
        Me.tsm_BUCHEN_SEQ.Size = New System.Drawing.Size(218, 22)
        Me.tsm_BUCHEN_SEQ.Text = "Sequentieller Buchungssatz"
        Me.tsm_BUCHEN_SEQ.ToolTipText = "Aktiviert: Es wird nur ein sequentieller Buchungssatz (zur Weiterleitung) erzeug" &
    "t." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_BD_BA
        '
        Me.tsm_BD_BA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_NR, Me.tsm_BD_BA_AR, Me.tsm_BD_BA_SR, Me.tsm_BD_BA_TR, Me.ToolStripSeparator17, Me.tsm_BD_BA_GT, Me.ToolStripSeparator18})
        Me.tsm_BD_BA.Name = "tsm_BD_BA"
        Me.tsm_BD_BA.Size = New System.Drawing.Size(194, 22)
        Me.tsm_BD_BA.Text = "Belegarten"
        '
        'tsm_BD_BA_NR
        '
        Me.tsm_BD_BA_NR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_NR_PK, Me.tsm_BD_BA_NR_SK})
        Me.tsm_BD_BA_NR.Name = "tsm_BD_BA_NR"
        Me.tsm_BD_BA_NR.Size = New System.Drawing.Size(180, 22)
        Me.tsm_BD_BA_NR.Text = "Normalrechnung"
        '
        'tsm_BD_BA_NR_PK
        '
        Me.tsm_BD_BA_NR_PK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_NR_PK_EIN})
        Me.tsm_BD_BA_NR_PK.Name = "tsm_BD_BA_NR_PK"
        Me.tsm_BD_BA_NR_PK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_NR_PK.Text = "Personenkonto"
        '
        'tsm_BD_BA_NR_PK_EIN
        '
        Me.tsm_BD_BA_NR_PK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_NR_PK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_NR_PK_EIN.MaxLength = 3
        Me.tsm_BD_BA_NR_PK_EIN.Name = "tsm_BD_BA_NR_PK_EIN"
        Me.tsm_BD_BA_NR_PK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_NR_SK
        '
        Me.tsm_BD_BA_NR_SK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_NR_SK_EIN})
        Me.tsm_BD_BA_NR_SK.Name = "tsm_BD_BA_NR_SK"
        Me.tsm_BD_BA_NR_SK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_NR_SK.Text = "Sachkonto"
        '
        'tsm_BD_BA_NR_SK_EIN
        '
        Me.tsm_BD_BA_NR_SK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_NR_SK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_NR_SK_EIN.MaxLength = 3
        Me.tsm_BD_BA_NR_SK_EIN.Name = "tsm_BD_BA_NR_SK_EIN"
        Me.tsm_BD_BA_NR_SK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_AR
        '
        Me.tsm_BD_BA_AR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_AR_PK, Me.tsm_BD_BA_AR_SK})
        Me.tsm_BD_BA_AR.Name = "tsm_BD_BA_AR"
        Me.tsm_BD_BA_AR.Size = New System.Drawing.Size(180, 22)
        Me.tsm_BD_BA_AR.Text = "Abschlagsrechnung"
        '
        'tsm_BD_BA_AR_PK
        '
        Me.tsm_BD_BA_AR_PK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_AR_PK_EIN})
        Me.tsm_BD_BA_AR_PK.Name = "tsm_BD_BA_AR_PK"
        Me.tsm_BD_BA_AR_PK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_AR_PK.Text = "Personenkonto"
        '
        'tsm_BD_BA_AR_PK_EIN
        '
        Me.tsm_BD_BA_AR_PK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_AR_PK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_AR_PK_EIN.MaxLength = 3
        Me.tsm_BD_BA_AR_PK_EIN.Name = "tsm_BD_BA_AR_PK_EIN"
        Me.tsm_BD_BA_AR_PK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_AR_SK
        '
        Me.tsm_BD_BA_AR_SK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_AR_SK_EIN})
        Me.tsm_BD_BA_AR_SK.Name = "tsm_BD_BA_AR_SK"
        Me.tsm_BD_BA_AR_SK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_AR_SK.Text = "Sachkonto"
        '
        'tsm_BD_BA_AR_SK_EIN
        '
        Me.tsm_BD_BA_AR_SK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_AR_SK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_AR_SK_EIN.MaxLength = 3
        Me.tsm_BD_BA_AR_SK_EIN.Name = "tsm_BD_BA_AR_SK_EIN"
        Me.tsm_BD_BA_AR_SK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_SR
        '
        Me.tsm_BD_BA_SR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_SR_PK, Me.tsm_BD_BA_SR_SK})
        Me.tsm_BD_BA_SR.Name = "tsm_BD_BA_SR"
        Me.tsm_BD_BA_SR.Size = New System.Drawing.Size(180, 22)
        Me.tsm_BD_BA_SR.Text = "Schlußrechnung"
        '
        'tsm_BD_BA_SR_PK
        '
        Me.tsm_BD_BA_SR_PK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_SR_PK_EIN})
        Me.tsm_BD_BA_SR_PK.Name = "tsm_BD_BA_SR_PK"
        Me.tsm_BD_BA_SR_PK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_SR_PK.Text = "Personenkonto"
        '
        'tsm_BD_BA_SR_PK_EIN
        '
        Me.tsm_BD_BA_SR_PK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_SR_PK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_SR_PK_EIN.MaxLength = 3
        Me.tsm_BD_BA_SR_PK_EIN.Name = "tsm_BD_BA_SR_PK_EIN"
        Me.tsm_BD_BA_SR_PK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_SR_SK
        '
        Me.tsm_BD_BA_SR_SK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_SR_SK_EIN})
        Me.tsm_BD_BA_SR_SK.Name = "tsm_BD_BA_SR_SK"
        Me.tsm_BD_BA_SR_SK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_SR_SK.Text = "Sachkonto"
        '
        'tsm_BD_BA_SR_SK_EIN
        '
        Me.tsm_BD_BA_SR_SK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_SR_SK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_SR_SK_EIN.MaxLength = 3
        Me.tsm_BD_BA_SR_SK_EIN.Name = "tsm_BD_BA_SR_SK_EIN"
        Me.tsm_BD_BA_SR_SK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_TR
        '
        Me.tsm_BD_BA_TR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_TR_PK, Me.tsm_BD_BA_TR_SK})
        Me.tsm_BD_BA_TR.Name = "tsm_BD_BA_TR"
        Me.tsm_BD_BA_TR.Size = New System.Drawing.Size(180, 22)
        Me.tsm_BD_BA_TR.Text = "Teilschlußrechnung"
        '
        'tsm_BD_BA_TR_PK
        '
        Me.tsm_BD_BA_TR_PK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_TR_PK_EIN})
        Me.tsm_BD_BA_TR_PK.Name = "tsm_BD_BA_TR_PK"
        Me.tsm_BD_BA_TR_PK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_TR_PK.Text = "Personenkonto"
        '
        'tsm_BD_BA_TR_PK_EIN
        '
        Me.tsm_BD_BA_TR_PK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_TR_PK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_TR_PK_EIN.MaxLength = 3
        Me.tsm_BD_BA_TR_PK_EIN.Name = "tsm_BD_BA_TR_PK_EIN"
        Me.tsm_BD_BA_TR_PK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_TR_SK
        '
        Me.tsm_BD_BA_TR_SK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_TR_SK_EIN})
        Me.tsm_BD_BA_TR_SK.Name = "tsm_BD_BA_TR_SK"
        Me.tsm_BD_BA_TR_SK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_TR_SK.Text = "Sachkonto"
        '
        'tsm_BD_BA_TR_SK_EIN
        '
        Me.tsm_BD_BA_TR_SK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_TR_SK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_TR_SK_EIN.MaxLength = 3
        Me.tsm_BD_BA_TR_SK_EIN.Name = "tsm_BD_BA_TR_SK_EIN"
        Me.tsm_BD_BA_TR_SK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(177, 6)
        '
        'tsm_BD_BA_GT
        '
        Me.tsm_BD_BA_GT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_GT_PK, Me.tsm_BD_BA_GT_SK})
        Me.tsm_BD_BA_GT.Name = "tsm_BD_BA_GT"
        Me.tsm_BD_BA_GT.Size = New System.Drawing.Size(180, 22)
        Me.tsm_BD_BA_GT.Text = "Gutschriften"
        '
        'tsm_BD_BA_GT_PK
        '
        Me.tsm_BD_BA_GT_PK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_GT_PK_EIN})
        Me.tsm_BD_BA_GT_PK.Name = "tsm_BD_BA_GT_PK"
        Me.tsm_BD_BA_GT_PK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_GT_PK.Text = "Personenkonto"
        '
        'tsm_BD_BA_GT_PK_EIN
        '
        Me.tsm_BD_BA_GT_PK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_GT_PK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_GT_PK_EIN.MaxLength = 3
        Me.tsm_BD_BA_GT_PK_EIN.Name = "tsm_BD_BA_GT_PK_EIN"
        Me.tsm_BD_BA_GT_PK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BA_GT_SK
        '
        Me.tsm_BD_BA_GT_SK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BA_GT_SK_EIN})
        Me.tsm_BD_BA_GT_SK.Name = "tsm_BD_BA_GT_SK"
        Me.tsm_BD_BA_GT_SK.Size = New System.Drawing.Size(154, 22)
        Me.tsm_BD_BA_GT_SK.Text = "Sachkonto"
        '
        'tsm_BD_BA_GT_SK_EIN
        '
        Me.tsm_BD_BA_GT_SK_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BA_GT_SK_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BA_GT_SK_EIN.MaxLength = 3
        Me.tsm_BD_BA_GT_SK_EIN.Name = "tsm_BD_BA_GT_SK_EIN"
        Me.tsm_BD_BA_GT_SK_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(177, 6)
        '
        'tsm_BD_BK
        '
        Me.tsm_BD_BK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_NR, Me.tsm_BD_BK_AR, Me.tsm_BD_BK_SR, Me.tsm_BD_BK_TR, Me.ToolStripSeparator19, Me.tsm_BD_BK_GT, Me.ToolStripSeparator20})
        Me.tsm_BD_BK.Name = "tsm_BD_BK"
        Me.tsm_BD_BK.Size = New System.Drawing.Size(194, 22)
        Me.tsm_BD_BK.Text = "Belegkreise"
        '
        'tsm_BD_BK_NR
        '
        Me.tsm_BD_BK_NR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_NR_EIN})
        Me.tsm_BD_BK_NR.Name = "tsm_BD_BK_NR"
        Me.tsm_BD_BK_NR.Size = New System.Drawing.Size(179, 22)
        Me.tsm_BD_BK_NR.Text = "Normalrechnung"
        '
        'tsm_BD_BK_NR_EIN
        '
        Me.tsm_BD_BK_NR_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BK_NR_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BK_NR_EIN.MaxLength = 3
        Me.tsm_BD_BK_NR_EIN.Name = "tsm_BD_BK_NR_EIN"
        Me.tsm_BD_BK_NR_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BK_AR
        '
        Me.tsm_BD_BK_AR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_AR_EIN})
        Me.tsm_BD_BK_AR.Name = "tsm_BD_BK_AR"
        Me.tsm_BD_BK_AR.Size = New System.Drawing.Size(179, 22)
        Me.tsm_BD_BK_AR.Text = "Abschlagsrechnung"
        '
        'tsm_BD_BK_AR_EIN
        '
        Me.tsm_BD_BK_AR_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BK_AR_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BK_AR_EIN.MaxLength = 3
        Me.tsm_BD_BK_AR_EIN.Name = "tsm_BD_BK_AR_EIN"
        Me.tsm_BD_BK_AR_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BK_SR
        '
        Me.tsm_BD_BK_SR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_SR_EIN})
        Me.tsm_BD_BK_SR.Name = "tsm_BD_BK_SR"
        Me.tsm_BD_BK_SR.Size = New System.Drawing.Size(179, 22)
        Me.tsm_BD_BK_SR.Text = "Schlußrechnung"
        '
        'tsm_BD_BK_SR_EIN
        '
        Me.tsm_BD_BK_SR_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BK_SR_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BK_SR_EIN.MaxLength = 3
        Me.tsm_BD_BK_SR_EIN.Name = "tsm_BD_BK_SR_EIN"
        Me.tsm_BD_BK_SR_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'tsm_BD_BK_TR
        '
        Me.tsm_BD_BK_TR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_TR_EIN})
        Me.tsm_BD_BK_TR.Name = "tsm_BD_BK_TR"
        Me.tsm_BD_BK_TR.Size = New System.Drawing.Size(179, 22)
        Me.tsm_BD_BK_TR.Text = "Teilschlußrechnung"
        '
        'tsm_BD_BK_TR_EIN
        '
        Me.tsm_BD_BK_TR_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BK_TR_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BK_TR_EIN.MaxLength = 3
        Me.tsm_BD_BK_TR_EIN.Name = "tsm_BD_BK_TR_EIN"
        Me.tsm_BD_BK_TR_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(176, 6)
        '
        'tsm_BD_BK_GT
        '
        Me.tsm_BD_BK_GT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BD_BK_GT_EIN})
        Me.tsm_BD_BK_GT.Name = "tsm_BD_BK_GT"
        Me.tsm_BD_BK_GT.Size = New System.Drawing.Size(179, 22)
        Me.tsm_BD_BK_GT.Text = "Gutschrift"
        '
        'tsm_BD_BK_GT_EIN
        '
        Me.tsm_BD_BK_GT_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_BK_GT_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_BK_GT_EIN.MaxLength = 3
        Me.tsm_BD_BK_GT_EIN.Name = "tsm_BD_BK_GT_EIN"
        Me.tsm_BD_BK_GT_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(176, 6)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_BD_FA
        '
        Me.tsm_BD_FA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator59, Me.tsm_BD_FA_EIN, Me.ToolStripSeparator58, Me.tsm_BUFirma, Me.ToolStripSeparator60})
        Me.tsm_BD_FA.Name = "tsm_BD_FA"
        Me.tsm_BD_FA.Size = New System.Drawing.Size(194, 22)
        Me.tsm_BD_FA.Text = "Buchungsfirma"
        Me.tsm_BD_FA.ToolTipText = "Nummer der Buchungsfirma, wenn = 0, dann wird die eingeloggte Firmennummer übern" &
    "ommen!"
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_BD_FA_EIN
        '
        Me.tsm_BD_FA_EIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_BD_FA_EIN.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BD_FA_EIN.MaxLength = 3
        Me.tsm_BD_FA_EIN.Name = "tsm_BD_FA_EIN"
        Me.tsm_BD_FA_EIN.Size = New System.Drawing.Size(30, 23)
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_BUFirma
        '
        Me.tsm_BUFirma.CheckOnClick = True
        Me.tsm_BUFirma.Name = "tsm_BUFirma"
        Me.tsm_BUFirma.Size = New System.Drawing.Size(259, 22)
        Me.tsm_BUFirma.Text = "Buchungsfirma=Eingeloggte Firma"
        Me.tsm_BUFirma.ToolTipText = "Die Firmennummer für den Buchungssatz ist die Firma bei einem Firmenwechsel bzw." &
    " beim Einloggen."
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(256, 6)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator46, Me.tsm_P13_AUS, Me.tsm_BRUAB, Me.tsm_DRUNA, Me.tsm_MRA_KOM, Me.tsm_EP0, Me.tsm_ME0, Me.tsm_ARNR, Me.tsm_BLATT_SORT, Me.ToolStripSeparator9, Me.tsm_P13, Me.tsm_P14, Me.ToolStripSeparator47, Me.tsm_KURZ, Me.tsm_MC, Me.tsm_BAUHERR, Me.tsm_OHNE_D, Me.ToolStripSeparator2, Me.tsm_WIF, Me.ToolStripSeparator23, Me.tsm_DB, Me.ToolStripSeparator12, Me.tsm_NEUE_SEITE, Me.ToolStripSeparator7, Me.tsm_ENDE, Me.ToolStripSeparator35, Me.tsm_BR_ZUS, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_OZANZ, Me.tsm_TON, Me.ToolStripSeparator36})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 23)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_P13_AUS
        '
        Me.tsm_P13_AUS.CheckOnClick = True
        Me.tsm_P13_AUS.Name = "tsm_P13_AUS"
        Me.tsm_P13_AUS.Size = New System.Drawing.Size(353, 22)
        Me.tsm_P13_AUS.Text = "Bei §13 Rechnungen Mehrwertsteuer nicht ausweisen"
        Me.tsm_P13_AUS.ToolTipText = "Aktiviert: Bei §13 Rechnungen wird die Mehrwertsteuer [=570] und die Bruttorechn" &
    "ungssumme  [=580] 'nicht' gedruckt."
        '
        'tsm_BRUAB
        '
        Me.tsm_BRUAB.CheckOnClick = True
        Me.tsm_BRUAB.Name = "tsm_BRUAB"
        Me.tsm_BRUAB.Size = New System.Drawing.Size(353, 22)
        Me.tsm_BRUAB.Text = "Die erhaltene Zahlungen 'Brutto' abziehen"
        Me.tsm_BRUAB.ToolTipText = "Aktiviert: Die erhaltenen Zahlungen werden von der Bruttosumme abgezogen und nich" &
    "t von der Nettosumme!"
        '
        'tsm_DRUNA
        '
        Me.tsm_DRUNA.CheckOnClick = True
        Me.tsm_DRUNA.Name = "tsm_DRUNA"
        Me.tsm_DRUNA.Size = New System.Drawing.Size(353, 22)
        Me.tsm_DRUNA.Text = "Nachaß/Zulage der Positionen ausweisen"
        Me.tsm_DRUNA.ToolTipText = "Aktiviert: Ein vorhandener Nachlaß/Zulage einer Position wird ausgewiesen."
        '
        'tsm_MRA_KOM
        '
        Me.tsm_MRA_KOM.CheckOnClick = True
        Me.tsm_MRA_KOM.Name = "tsm_MRA_KOM"
        Me.tsm_MRA_KOM.Size = New System.Drawing.Size(353, 22)
        Me.tsm_MRA_KOM.Text = "Bei Ausgabe der Rechenansätze: Mit Kommentaren"
        Me.tsm_MRA_KOM.ToolTipText = "Aktiviert: Die Kommentare werden gedruckt."
        '
        'tsm_EP0
        '
        Me.tsm_EP0.CheckOnClick = True
        Me.tsm_EP0.Name = "tsm_EP0"
        Me.tsm_EP0.Size = New System.Drawing.Size(353, 22)
        Me.tsm_EP0.Text = "Positionen mit EP=0 nicht drucken"
        Me.tsm_EP0.ToolTipText = "Aktiviert: Positionen mit dem EP=0 (EP Faktura) werden nicht gedruckt."
        '
        'tsm_ME0
        '
        Me.tsm_ME0.CheckOnClick = True
        Me.tsm_ME0.Name = "tsm_ME0"
        Me.tsm_ME0.Size = New System.Drawing.Size(353, 22)
        Me.tsm_ME0.Text = "Positionen mit Menge=0 auch drucken"
        Me.tsm_ME0.ToolTipText = "Aktiviert: Positionen mit einer Abrechnunsmenge=0 werden auch gedruckt."
        '
        'tsm_ARNR
        '
        Me.tsm_ARNR.CheckOnClick = True
        Me.tsm_ARNR.Name = "tsm_ARNR"
        Me.tsm_ARNR.Size = New System.Drawing.Size(353, 22)
        Me.tsm_ARNR.Text = "Abschlagsnummer im Ansatz speichern"
        Me.tsm_ARNR.ToolTipText = "Aktiviert: Die Abschlagsnummer 1,2,...999 wird in den Ansätzen gespeichert."
        '
        'tsm_BLATT_SORT
        '
        Me.tsm_BLATT_SORT.CheckOnClick = True
        Me.tsm_BLATT_SORT.Name = "tsm_BLATT_SORT"
        Me.tsm_BLATT_SORT.Size = New System.Drawing.Size(353, 22)
        Me.tsm_BLATT_SORT.Text = "Inhalt der Blätter aufsteigend sortieren"
        Me.tsm_BLATT_SORT.ToolTipText = "Aktiviert: Die Blätter werden aufsteigend sortiert ansonsten absteigend."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_P13
        '
        Me.tsm_P13.CheckOnClick = True
        Me.tsm_P13.Name = "tsm_P13"
        Me.tsm_P13.Size = New System.Drawing.Size(353, 22)
        Me.tsm_P13.Text = "§13 Berücksichtigung"
        Me.tsm_P13.ToolTipText = "Aktiviert: Der §13 wird für diese Rechnung angewandt."
        '
        'tsm_P14
        '
        Me.tsm_P14.CheckOnClick = True
        Me.tsm_P14.Name = "tsm_P14"
        Me.tsm_P14.Size = New System.Drawing.Size(353, 22)
        Me.tsm_P14.Text = "§14b Berücksichtigung"
        Me.tsm_P14.ToolTipText = "Aktiviert: Der §14 wird für diese Rechnung angewandt."
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_KURZ
        '
        Me.tsm_KURZ.CheckOnClick = True
        Me.tsm_KURZ.Name = "tsm_KURZ"
        Me.tsm_KURZ.Size = New System.Drawing.Size(353, 22)
        Me.tsm_KURZ.Text = "Kundennummer = Kurzname"
        Me.tsm_KURZ.ToolTipText = "Aktiviert: Der Kurzname der Adresse wird als Kundennummer herangezogen."
        '
        'tsm_MC
        '
        Me.tsm_MC.CheckOnClick = True
        Me.tsm_MC.Name = "tsm_MC"
        Me.tsm_MC.Size = New System.Drawing.Size(353, 22)
        Me.tsm_MC.Text = "Kundennummer = MatchCode"
        Me.tsm_MC.ToolTipText = "Aktiviert: Der MatchCode der Adresse wird als Kundennummer herangezogen."
        '
        'tsm_BAUHERR
        '
        Me.tsm_BAUHERR.CheckOnClick = True
        Me.tsm_BAUHERR.Name = "tsm_BAUHERR"
        Me.tsm_BAUHERR.Size = New System.Drawing.Size(353, 22)
        Me.tsm_BAUHERR.Text = "Kundenanschrift: Immer Anschrift Bauherr"
        Me.tsm_BAUHERR.ToolTipText = "Aktiviert: Als Adresse wird immer die Anschrift des Bauherrn übernommen und nich" &
    "t eine evtl. eingegebene Rechnungsanschrift."
        '
        'tsm_OHNE_D
        '
        Me.tsm_OHNE_D.CheckOnClick = True
        Me.tsm_OHNE_D.Name = "tsm_OHNE_D"
        Me.tsm_OHNE_D.Size = New System.Drawing.Size(353, 22)
        Me.tsm_OHNE_D.Text = "Kundenanschrift: Ohne Länderkennzeichen 'D'"
        Me.tsm_OHNE_D.ToolTipText = "Aktiviert: Beim Aufbereiten der Kundenadresse wird das Länderkennzeichen 'D' unte" &
    "rdrückt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_WIF
        '
        Me.tsm_WIF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tsm_WIF_BNR, Me.tsm_WIF_ART, Me.ToolStripSeparator24, Me.tsm_WIF_MKZ, Me.ToolStripSeparator25, Me.tsm_WIF_RDA, Me.tsm_WIF_LDA, Me.ToolStripSeparator26, Me.tsm_WIF_BLV, Me.tsm_WIF_BLB, Me.ToolStripSeparator29, Me.tsm_WIF_KO1, Me.tsm_WIF_UNZ, Me.tsm_WIF_UEB, Me.tsm_WIF_KO2, Me.ToolStripSeparator27, Me.tsm_WIF_KTR, Me.ToolStripSeparator28, Me.tsm_WIF_BKR, Me.tsm_WIF_BUM, Me.ToolStripSeparator30, Me.tsm_WIF_MBA})
        Me.tsm_WIF.Name = "tsm_WIF"
        Me.tsm_WIF.Size = New System.Drawing.Size(353, 22)
        Me.tsm_WIF.Text = "Kennzeichnung wichtiger Felder"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_BNR
        '
        Me.tsm_WIF_BNR.CheckOnClick = True
        Me.tsm_WIF_BNR.Name = "tsm_WIF_BNR"
        Me.tsm_WIF_BNR.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_BNR.Text = "Belegnummer"
        '
        'tsm_WIF_ART
        '
        Me.tsm_WIF_ART.CheckOnClick = True
        Me.tsm_WIF_ART.Name = "tsm_WIF_ART"
        Me.tsm_WIF_ART.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_ART.Text = "Rechnungsart"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_MKZ
        '
        Me.tsm_WIF_MKZ.CheckOnClick = True
        Me.tsm_WIF_MKZ.Name = "tsm_WIF_MKZ"
        Me.tsm_WIF_MKZ.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_MKZ.Text = "Mengenherkunft"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_RDA
        '
        Me.tsm_WIF_RDA.CheckOnClick = True
        Me.tsm_WIF_RDA.Name = "tsm_WIF_RDA"
        Me.tsm_WIF_RDA.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_RDA.Text = "Rechnungsdatum"
        '
        'tsm_WIF_LDA
        '
        Me.tsm_WIF_LDA.CheckOnClick = True
        Me.tsm_WIF_LDA.Name = "tsm_WIF_LDA"
        Me.tsm_WIF_LDA.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_LDA.Text = "Leistungssdatum"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_BLV
        '
        Me.tsm_WIF_BLV.CheckOnClick = True
        Me.tsm_WIF_BLV.Name = "tsm_WIF_BLV"
        Me.tsm_WIF_BLV.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_BLV.Text = "Aufmaßblatt Von"
        '
        'tsm_WIF_BLB
        '
        Me.tsm_WIF_BLB.CheckOnClick = True
        Me.tsm_WIF_BLB.Name = "tsm_WIF_BLB"
        Me.tsm_WIF_BLB.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_BLB.Text = "Aufmaßblatt Bis"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_KO1
        '
        Me.tsm_WIF_KO1.CheckOnClick = True
        Me.tsm_WIF_KO1.Name = "tsm_WIF_KO1"
        Me.tsm_WIF_KO1.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_KO1.Text = "Ausführung"
        '
        'tsm_WIF_UNZ
        '
        Me.tsm_WIF_UNZ.CheckOnClick = True
        Me.tsm_WIF_UNZ.Name = "tsm_WIF_UNZ"
        Me.tsm_WIF_UNZ.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_UNZ.Text = "Unser Zeichen"
        '
        'tsm_WIF_UEB
        '
        Me.tsm_WIF_UEB.CheckOnClick = True
        Me.tsm_WIF_UEB.Name = "tsm_WIF_UEB"
        Me.tsm_WIF_UEB.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_UEB.Text = "Überschrift"
        '
        'tsm_WIF_KO2
        '
        Me.tsm_WIF_KO2.CheckOnClick = True
        Me.tsm_WIF_KO2.Name = "tsm_WIF_KO2"
        Me.tsm_WIF_KO2.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_KO2.Text = "Kommentar"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_KTR
        '
        Me.tsm_WIF_KTR.CheckOnClick = True
        Me.tsm_WIF_KTR.Name = "tsm_WIF_KTR"
        Me.tsm_WIF_KTR.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_KTR.Text = "Kostenträger"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_BKR
        '
        Me.tsm_WIF_BKR.CheckOnClick = True
        Me.tsm_WIF_BKR.Name = "tsm_WIF_BKR"
        Me.tsm_WIF_BKR.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_BKR.Text = "Belegkreis"
        '
        'tsm_WIF_BUM
        '
        Me.tsm_WIF_BUM.CheckOnClick = True
        Me.tsm_WIF_BUM.Name = "tsm_WIF_BUM"
        Me.tsm_WIF_BUM.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_BUM.Text = "Buchungsmonat"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(165, 6)
        '
        'tsm_WIF_MBA
        '
        Me.tsm_WIF_MBA.CheckOnClick = True
        Me.tsm_WIF_MBA.Name = "tsm_WIF_MBA"
        Me.tsm_WIF_MBA.Size = New System.Drawing.Size(168, 22)
        Me.tsm_WIF_MBA.Text = "Bauakte"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_DB
        '
        Me.tsm_DB.CheckOnClick = True
        Me.tsm_DB.Name = "tsm_DB"
        Me.tsm_DB.Size = New System.Drawing.Size(353, 22)
        Me.tsm_DB.Text = "1.Seite = Deckblatt"
        Me.tsm_DB.ToolTipText = "Aktiviert: Die 1.Seite wird als Deckblatt ausgegeben."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_NEUE_SEITE
        '
        Me.tsm_NEUE_SEITE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator48, Me.tsm_HSTU, Me.tsm_JSTU, Me.tsm_KSTU, Me.ToolStripSeparator3, Me.tsm_ZUS, Me.tsm_LEI, Me.ToolStripSeparator49})
        Me.tsm_NEUE_SEITE.Name = "tsm_NEUE_SEITE"
        Me.tsm_NEUE_SEITE.Size = New System.Drawing.Size(353, 22)
        Me.tsm_NEUE_SEITE.Text = "Neue Seite, wenn:"
        Me.tsm_NEUE_SEITE.ToolTipText = "Steuert die Regelung, ob ein Seitenwechsel nach jeder Stufensumme oder nur nach " &
    "der höchsten Stufensumme erfolgt oder garnicht"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_HSTU
        '
        Me.tsm_HSTU.CheckOnClick = True
        Me.tsm_HSTU.Name = "tsm_HSTU"
        Me.tsm_HSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_HSTU.Text = "Nach höchster Stufensumme [Los, Titel...]"
        Me.tsm_HSTU.ToolTipText = "Aktiviert: Nach der Stufensumme der höchsten Stufe wird eine neue Seite angefange" &
    "n."
        '
        'tsm_JSTU
        '
        Me.tsm_JSTU.CheckOnClick = True
        Me.tsm_JSTU.Name = "tsm_JSTU"
        Me.tsm_JSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_JSTU.Text = "Nach jeder Stufensumme [Los, Titel...]"
        Me.tsm_JSTU.ToolTipText = "Aktiviert: Nach jeder Stufensumme wird eine neue Seite angefangen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_KSTU
        '
        Me.tsm_KSTU.CheckOnClick = True
        Me.tsm_KSTU.Name = "tsm_KSTU"
        Me.tsm_KSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_KSTU.Text = "Kein Seitenwechsel nach Stufensumme"
        Me.tsm_KSTU.ToolTipText = "Aktiviert: Keine neue Seite bei einem Stufenwechsel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_ZUS
        '
        Me.tsm_ZUS.CheckOnClick = True
        Me.tsm_ZUS.Name = "tsm_ZUS"
        Me.tsm_ZUS.Size = New System.Drawing.Size(294, 22)
        Me.tsm_ZUS.Text = "Vor Druck der Zusammenstellung"
        '
        'tsm_LEI
        '
        Me.tsm_LEI.CheckOnClick = True
        Me.tsm_LEI.Name = "tsm_LEI"
        Me.tsm_LEI.Size = New System.Drawing.Size(294, 22)
        Me.tsm_LEI.Text = "Vor Druck Leistungsstand"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(291, 6)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.CheckOnClick = True
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.Size = New System.Drawing.Size(353, 22)
        Me.tsm_ENDE.Text = "Das Programm nach dem Drucken 'nicht' beenden"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_BR_ZUS
        '
        Me.tsm_BR_ZUS.CheckOnClick = True
        Me.tsm_BR_ZUS.Name = "tsm_BR_ZUS"
        Me.tsm_BR_ZUS.Size = New System.Drawing.Size(353, 22)
        Me.tsm_BR_ZUS.Text = "Keine Zusammenstellung bei Blattrechnungen"
        Me.tsm_BR_ZUS.ToolTipText = "Aktiviert: Bei Blattrechnungen wird keine Zusammenstellung gedruck."
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(353, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(353, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.CheckOnClick = True
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.Size = New System.Drawing.Size(353, 22)
        Me.tsm_OZANZ.Text = "Anzeige der aktuellen Druckposition"
        Me.tsm_OZANZ.ToolTipText = "Aktiviert: Anzeige der aktuellen Druckposition in der Infozeile/Statuszeile."
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(353, 22)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(350, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator33, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator34})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 23)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
    End Sub

End Class
