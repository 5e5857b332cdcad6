Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABME310))
        Me.tsm_POSUCH_PA.CheckOnClick = True
        Me.tsm_POSUCH_PA.Name = "tsm_POSUCH_PA"
        Me.tsm_POSUCH_PA.Size = New System.Drawing.Size(144, 22)
        Me.tsm_POSUCH_PA.Text = "Parallelaufruf"
        Me.tsm_POSUCH_PA.ToolTipText = "Aktiviert: Das 'Suchen von Positionen' wird parallel aufgerufen, d.h. Sie können" &
    " in der Kalkulation weiter arbeiten."
        '
        'tsm_KAL113
        '
        Me.tsm_KAL113.Image = My.Resources.Resources.print_16
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.Size = New System.Drawing.Size(214, 22)
        Me.tsm_KAL113.Text = "&Drucken Positionen"
        '
        'ToolStripSeparator65
        '
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(211, 6)
        '
        'tsm_KABPO113P
        '
        Me.tsm_KABPO113P.Name = "tsm_KABPO113P"
        Me.tsm_KABPO113P.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_KABPO113P.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABPO113P.Text = "113 P&ositionsverwaltung (Parallel)"
        Me.tsm_KABPO113P.ToolTipText = "Die Positionsverwaltung kann parallel aufgerufen und auch minimiert werden."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_KAL350
        '
        Me.tsm_KAL350.Name = "tsm_KAL350"
        Me.tsm_KAL350.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_KAL350.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KAL350.Text = "&Rechnungsschreibung"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_KAL370
        '
        Me.tsm_KAL370.Name = "tsm_KAL370"
        Me.tsm_KAL370.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_KAL370.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KAL370.Text = "Druck &Mengenermittlung"
        '
        'tsm_KAL3701
        '
        Me.tsm_KAL3701.Name = "tsm_KAL3701"
        Me.tsm_KAL3701.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_KAL3701.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KAL3701.Text = "Druck &aktuelle Position"
        Me.tsm_KAL3701.ToolTipText = "Drucken der Mengenermittlung für die aktuelle Position"
        '
        'ToolStripSeparator69
        '
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_KAL373
        '
        Me.tsm_KAL373.Name = "tsm_KAL373"
        Me.tsm_KAL373.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KAL373.Text = "373 Mengen Soll/Istvergleich"
        '
        'tsm_KAL374
        '
        Me.tsm_KAL374.Name = "tsm_KAL374"
        Me.tsm_KAL374.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KAL374.Text = "374 Mehr|Mindermengenertrag"
        '
        'tsm_KABNK510
        '
        Me.tsm_KABNK510.Name = "tsm_KABNK510"
        Me.tsm_KABNK510.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABNK510.Text = "510 &Nachkalkulation"
        Me.tsm_KABNK510.ToolTipText = "Nachkalkulation von Positionen"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_KABA8730
        '
        Me.tsm_KABA8730.Name = "tsm_KABA8730"
        Me.tsm_KABA8730.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABA8730.Text = "E&xport DA11"
        '
        'tsm_IMPORT_DA11
        '
        Me.tsm_IMPORT_DA11.Name = "tsm_IMPORT_DA11"
        Me.tsm_IMPORT_DA11.Size = New System.Drawing.Size(296, 22)
        Me.tsm_IMPORT_DA11.Text = "&Import DA11"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(296, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator34, Me.tsm_KABNR310, Me.ToolStripSeparator32, Me.tsm_SOLLIST, Me.tsm_ZMA, Me.tsm_GB_FAK, Me.ToolStripSeparator22, Me.tsm_PRSUCH, Me.tsm_SCHME, Me.ToolStripSeparator24, Me.tsm_BSU, Me.tsm_RB, Me.tsm_FOWI, Me.tsm_ADRUM, Me.tsm_KABAD310, Me.tsm_KABTA315, Me.ToolStripSeparator38, Me.tsm_EXPORT, Me.tsm_IMPORT, Me.ToolStripSeparator14, Me.tsm_F, Me.tsm_NORM, Me.ToolStripSeparator30, Me.tsm_MEANZ, Me.tsm_FARBE_ME310, Me.ToolStripSeparator4, Me.tsm_QUICKY, Me.ToolStripSeparator20})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 27)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_KABNR310
        '
        Me.tsm_KABNR310.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_SUMME})
        Me.tsm_KABNR310.Name = "tsm_KABNR310"
        Me.tsm_KABNR310.Size = New System.Drawing.Size(302, 22)
        Me.tsm_KABNR310.Text = "Nachrechnung"
        Me.tsm_KABNR310.ToolTipText = "Nachrechnung aller Ansätze mit Protokollierung."
        '
        'tsm_SUMME
        '
        Me.tsm_SUMME.CheckOnClick = True
        Me.tsm_SUMME.Name = "tsm_SUMME"
        Me.tsm_SUMME.Size = New System.Drawing.Size(198, 22)
        Me.tsm_SUMME.Text = "Anzeige Leistungsstand"
        Me.tsm_SUMME.ToolTipText = "Aktiviert: Nach der Nachrechnung wird der Leistungsstand in € angezeigt."
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_SOLLIST
        '
        Me.tsm_SOLLIST.Name = "tsm_SOLLIST"
        Me.tsm_SOLLIST.Size = New System.Drawing.Size(302, 22)
        Me.tsm_SOLLIST.Text = "Mengen Soll/Istvergleich"
        Me.tsm_SOLLIST.ToolTipText = "Rufen Sie den Mengen Soll/Istvergleich bitte bei der Rechnungsschreibung auf."
        '
        'tsm_ZMA
        '
        Me.tsm_ZMA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator81, Me.tsm_ZMA_TEXT, Me.ToolStripSeparator80})
        Me.tsm_ZMA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_ZMA.Image = CType(resources.GetObject("tsm_ZMA.Image"), System.Drawing.Image)
        Me.tsm_ZMA.Name = "tsm_ZMA"
        Me.tsm_ZMA.Size = New System.Drawing.Size(302, 22)
        Me.tsm_ZMA.Text = "Zuwachsmengenanalyse"
        Me.tsm_ZMA.ToolTipText = "Analyse der Zuwachsmengen je Aufmaßblatt und Übergabe an Excel."
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_ZMA_TEXT
        '
        Me.tsm_ZMA_TEXT.CheckOnClick = True
        Me.tsm_ZMA_TEXT.Name = "tsm_ZMA_TEXT"
        Me.tsm_ZMA_TEXT.Size = New System.Drawing.Size(238, 22)
        Me.tsm_ZMA_TEXT.Text = "Mit Aufmaßblattbezeichnung"
        Me.tsm_ZMA_TEXT.ToolTipText = "Aktiviert: Die Aufmaßblattbezeichnung werden ausgewiesen."
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_GB_FAK
        '
        Me.tsm_GB_FAK.Name = "tsm_GB_FAK"
        Me.tsm_GB_FAK.Size = New System.Drawing.Size(302, 22)
        Me.tsm_GB_FAK.Text = "LV Menge x Faktor = Fakturmenge"
        Me.tsm_GB_FAK.ToolTipText = "Erzeugung von Fakturmengen aus LV Mengen [Faktor x LV Menge = Fakturmenge]"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(302, 22)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        '
        'tsm_SCHME
        '
        Me.tsm_SCHME.Name = "tsm_SCHME"
        Me.tsm_SCHME.Size = New System.Drawing.Size(302, 22)
        Me.tsm_SCHME.Text = "Liste [und ggf. Löschen] der Schätzmengen"
        Me.tsm_SCHME.ToolTipText = "Liste aller Ansätze mit dem Kennzeichen für Schätzmengen 'S'. Optional das Entfer" &
    "nen aller im Projekt vorhandenen Kennzeichen 'S'."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_BSU
        '
        Me.tsm_BSU.Name = "tsm_BSU"
        Me.tsm_BSU.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.tsm_BSU.Size = New System.Drawing.Size(302, 22)
        Me.tsm_BSU.Text = "Blatts&ummen"
        Me.tsm_BSU.ToolTipText = "Anzeige des aktuellen Blattes mit Gesamtsummen."
        '
        'tsm_RB
        '
        Me.tsm_RB.Name = "tsm_RB"
        Me.tsm_RB.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_RB.Size = New System.Drawing.Size(302, 22)
        Me.tsm_RB.Text = "Formelgrafiken"
        Me.tsm_RB.ToolTipText = "Anzeige der Formelgrafiken"
        '
        'tsm_FOWI
        '
        Me.tsm_FOWI.Name = "tsm_FOWI"
        Me.tsm_FOWI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.tsm_FOWI.Size = New System.Drawing.Size(302, 22)
        Me.tsm_FOWI.Text = "Formelwiederholung"
        Me.tsm_FOWI.ToolTipText = "Die aktuelle Formel wird automatisch wieder aufgerufen."
        '
        'tsm_ADRUM
        '
        Me.tsm_ADRUM.Name = "tsm_ADRUM"
        Me.tsm_ADRUM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_ADRUM.Size = New System.Drawing.Size(302, 22)
        Me.tsm_ADRUM.Text = "Adresse umschalten"
        Me.tsm_ADRUM.ToolTipText = "Es wird von 'Höchster Adresse' zu 'Adresse + 1' umgeschaltet."
        '
        'tsm_KABAD310
        '
        Me.tsm_KABAD310.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABAD310.Image = My.Resources.Resources.docs_16
        Me.tsm_KABAD310.Name = "tsm_KABAD310"
        Me.tsm_KABAD310.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_KABAD310.Size = New System.Drawing.Size(302, 22)
        Me.tsm_KABAD310.Text = "Liste der Adressen"
        Me.tsm_KABAD310.ToolTipText = "Anzeige der Adressen in einer eigenen Maske zum Ändern... ."
        '
        'tsm_KABTA315
        '
        Me.tsm_KABTA315.Name = "tsm_KABTA315"
        Me.tsm_KABTA315.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_KABTA315.Size = New System.Drawing.Size(302, 22)
        Me.tsm_KABTA315.Text = "Tabellarische Aufmaßerfassung"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_EXPORT
        '
        Me.tsm_EXPORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator74, Me.tsm_EXPORT_AUTO, Me.ToolStripSeparator73})
        Me.tsm_EXPORT.Image = My.Resources.Resources.forwd_16
        Me.tsm_EXPORT.Name = "tsm_EXPORT"
        Me.tsm_EXPORT.Size = New System.Drawing.Size(302, 22)
        Me.tsm_EXPORT.Text = "Export Aufmaßblatt"
        '
        'ToolStripSeparator74
        '
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(146, 6)
        '
        'tsm_EXPORT_AUTO
        '
        Me.tsm_EXPORT_AUTO.CheckOnClick = True
        Me.tsm_EXPORT_AUTO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator71, Me.tsm_EXPORT_AUTO_15, Me.tsm_EXPORT_AUTO_30, Me.ToolStripSeparator72})
        Me.tsm_EXPORT_AUTO.Name = "tsm_EXPORT_AUTO"
        Me.tsm_EXPORT_AUTO.Size = New System.Drawing.Size(149, 22)
        Me.tsm_EXPORT_AUTO.Text = "Automatik Ein"
        Me.tsm_EXPORT_AUTO.ToolTipText = "Aktiviert: Neuangelegte Aufmaßblätter werden automatisch nach x Minuten exportie" &
    "rt."
        '
        'ToolStripSeparator71
        '
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(154, 6)
        '
        'tsm_EXPORT_AUTO_15
        '
        Me.tsm_EXPORT_AUTO_15.CheckOnClick = True
        Me.tsm_EXPORT_AUTO_15.Name = "tsm_EXPORT_AUTO_15"
        Me.tsm_EXPORT_AUTO_15.Size = New System.Drawing.Size(157, 22)
        Me.tsm_EXPORT_AUTO_15.Text = "Alle 15 Minuten"
        Me.tsm_EXPORT_AUTO_15.ToolTipText = "Aktiviert: Alle 15 Minuten."
        '
        'tsm_EXPORT_AUTO_30
        '
        Me.tsm_EXPORT_AUTO_30.CheckOnClick = True
        Me.tsm_EXPORT_AUTO_30.Name = "tsm_EXPORT_AUTO_30"
        Me.tsm_EXPORT_AUTO_30.Size = New System.Drawing.Size(157, 22)
        Me.tsm_EXPORT_AUTO_30.Text = "Alle 30 Minuten"
        Me.tsm_EXPORT_AUTO_30.ToolTipText = "Aktiviert: Alle 30 Minuten."
        '
        'ToolStripSeparator72
        '
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(154, 6)
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(146, 6)
        '
        'tsm_IMPORT
        '
        Me.tsm_IMPORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_IMPORT_DEL})
        Me.tsm_IMPORT.Image = My.Resources.Resources.back_16
        Me.tsm_IMPORT.Name = "tsm_IMPORT"
        Me.tsm_IMPORT.Size = New System.Drawing.Size(302, 22)
        Me.tsm_IMPORT.Text = "Import Aufmaßblatt"
        Me.tsm_IMPORT.ToolTipText = "Ein Aufmaßblatt importieren."
        '
        'tsm_IMPORT_DEL
        '
        Me.tsm_IMPORT_DEL.CheckOnClick = True
        Me.tsm_IMPORT_DEL.Name = "tsm_IMPORT_DEL"
        Me.tsm_IMPORT_DEL.Size = New System.Drawing.Size(246, 22)
        Me.tsm_IMPORT_DEL.Text = "Überschreiben vorhandene Sätze"
        Me.tsm_IMPORT_DEL.ToolTipText = "Aktiviert: Vorhandene Sätze werden komplett überschrieben!"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(302, 22)
        Me.tsm_F.Text = "Position &finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit einem Klick übernehmen oder mit '" &
    "Enter' in die Trefferliste verzweigen und mit den Pfeiltasten wählen. Mit 'ESC' " &
    "oder 'F7'  abbrechen."
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(302, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_MEANZ
        '
        Me.tsm_MEANZ.Name = "tsm_MEANZ"
        Me.tsm_MEANZ.Size = New System.Drawing.Size(302, 22)
        Me.tsm_MEANZ.Text = "Mengenermittlungsgrid [0,0,0]"
        Me.tsm_MEANZ.ToolTipText = "Festlegung der Hintergrundfarbe des Mengenermittlungsgrids [0,0,0=Standard]."
        '
        'tsm_FARBE_ME310
        '
        Me.tsm_FARBE_ME310.Name = "tsm_FARBE_ME310"
        Me.tsm_FARBE_ME310.Size = New System.Drawing.Size(302, 22)
        Me.tsm_FARBE_ME310.Text = "Maskenhintergrund [240,240,240]"
        Me.tsm_FARBE_ME310.ToolTipText = "Festlegung der Maskenhintergrundfarbe"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(302, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_AUFMIT
        '
        Me.tsm_AUFMIT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator60, Me.tsm_OZANZ, Me.tsm_POS, Me.tsm_BPANZ, Me.ToolStripSeparator41, Me.tsm_BLATT, Me.tsm_KZ, Me.tsm_KOM_9, Me.tsm_KOM_ALL, Me.tsm_FAKTOR, Me.tsm_FORMELNUMMER, Me.tsm_TERM, Me.tsm_TERM_ADR, Me.ToolStripSeparator17, Me.tsm_OZ_TERM, Me.tsm_TERM_OZ, Me.tsm_TERM_ST, Me.ToolStripSeparator21, Me.tsm_ADRDIR, Me.tsm_BLADIR, Me.tsm_ME, Me.ToolStripSeparator68, Me.tsm_MEKOR, Me.tsm_MEPLUS, Me.tsm_MEMINUS, Me.ToolStripSeparator53})
        Me.tsm_AUFMIT.Name = "tsm_AUFMIT"
        Me.tsm_AUFMIT.Size = New System.Drawing.Size(104, 27)
        Me.tsm_AUFMIT.Text = "&Aufsetzen  mit..."
        Me.tsm_AUFMIT.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_OZANZ.Size = New System.Drawing.Size(377, 22)
        Me.tsm_OZANZ.Text = "Positionse&xplorer"
        Me.tsm_OZANZ.ToolTipText = "Im Explorer der Positionen aufsetzen."
        '
        'tsm_POS
        '
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(377, 22)
        Me.tsm_POS.Text = "&Positionsnummer"
        '
        'tsm_BPANZ
        '
        Me.tsm_BPANZ.Name = "tsm_BPANZ"
        Me.tsm_BPANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_BPANZ.Size = New System.Drawing.Size(377, 22)
        Me.tsm_BPANZ.Text = "&Blattpositionen"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_BLATT
        '
        Me.tsm_BLATT.CheckOnClick = True
        Me.tsm_BLATT.Name = "tsm_BLATT"
        Me.tsm_BLATT.Size = New System.Drawing.Size(377, 22)
        Me.tsm_BLATT.Text = "&Aufmaßblattnummer"
        '
        'tsm_KZ
        '
        Me.tsm_KZ.CheckOnClick = True
        Me.tsm_KZ.Name = "tsm_KZ"
        Me.tsm_KZ.Size = New System.Drawing.Size(377, 22)
        Me.tsm_KZ.Text = "&Kennzeichen"
        '
        'tsm_KOM_9
        '
        Me.tsm_KOM_9.CheckOnClick = True
        Me.tsm_KOM_9.Name = "tsm_KOM_9"
        Me.tsm_KOM_9.Size = New System.Drawing.Size(377, 22)
        Me.tsm_KOM_9.Text = "Kommentar [K&urz]"
        '
        'tsm_KOM_ALL
        '
        Me.tsm_KOM_ALL.CheckOnClick = True
        Me.tsm_KOM_ALL.Name = "tsm_KOM_ALL"
        Me.tsm_KOM_ALL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KOM_ALL.Size = New System.Drawing.Size(377, 22)
        Me.tsm_KOM_ALL.Text = "Alle Kommentare"
        '
        'tsm_FAKTOR
        '
        Me.tsm_FAKTOR.CheckOnClick = True
        Me.tsm_FAKTOR.Name = "tsm_FAKTOR"
        Me.tsm_FAKTOR.Size = New System.Drawing.Size(377, 22)
        Me.tsm_FAKTOR.Text = "&Faktor"
        '
        'tsm_FORMELNUMMER
        '
        Me.tsm_FORMELNUMMER.CheckOnClick = True
        Me.tsm_FORMELNUMMER.Name = "tsm_FORMELNUMMER"
        Me.tsm_FORMELNUMMER.Size = New System.Drawing.Size(377, 22)
        Me.tsm_FORMELNUMMER.Text = "Formel&nummer"
        '
        'tsm_TERM
        '
        Me.tsm_TERM.CheckOnClick = True
        Me.tsm_TERM.Name = "tsm_TERM"
        Me.tsm_TERM.Size = New System.Drawing.Size(377, 22)
        Me.tsm_TERM.Text = "&Rechenansatz/Kommentar"
        '
        'tsm_TERM_ADR
        '
        Me.tsm_TERM_ADR.CheckOnClick = True
        Me.tsm_TERM_ADR.Name = "tsm_TERM_ADR"
        Me.tsm_TERM_ADR.Size = New System.Drawing.Size(377, 22)
        Me.tsm_TERM_ADR.Text = "Rechenansatz/Kommentar-->Adresse"
        Me.tsm_TERM_ADR.ToolTipText = "Aktiviert: Nach der Eingabe des Ansatzes und Auslösen mit 'Enter' wird in das Fe" &
    "ld 'Adresse' gesprungen."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_OZ_TERM
        '
        Me.tsm_OZ_TERM.CheckOnClick = True
        Me.tsm_OZ_TERM.Name = "tsm_OZ_TERM"
        Me.tsm_OZ_TERM.Size = New System.Drawing.Size(377, 22)
        Me.tsm_OZ_TERM.Text = "OZ-->Ansatz"
        Me.tsm_OZ_TERM.ToolTipText = "Nach Eingabe der Ordnungszahl wird sofort auf den Rechenansatz verzeigt."
        '
        'tsm_TERM_OZ
        '
        Me.tsm_TERM_OZ.CheckOnClick = True
        Me.tsm_TERM_OZ.Name = "tsm_TERM_OZ"
        Me.tsm_TERM_OZ.Size = New System.Drawing.Size(377, 22)
        Me.tsm_TERM_OZ.Text = "Position-->Ansatz-->Position-->Ansatz..."
        Me.tsm_TERM_OZ.ToolTipText = "Nach Eingabe der Positionsnummer wird sofort auf den Rechenansatz verzeigt, dann" &
    " wieder auf die Positionsnummer..."
        '
        'tsm_TERM_ST
        '
        Me.tsm_TERM_ST.CheckOnClick = True
        Me.tsm_TERM_ST.Name = "tsm_TERM_ST"
        Me.tsm_TERM_ST.Size = New System.Drawing.Size(377, 22)
        Me.tsm_TERM_ST.Text = "Anfang Position-->Ansatz-->Anfang Position-->Ansatz..."
        Me.tsm_TERM_ST.ToolTipText = "Nach Eingabe der kompletten Position wird sofort auf den Rechenansatz verzeigt, " &
    "dann wieder auf den Anfang der kompletten Position..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_ADRDIR
        '
        Me.tsm_ADRDIR.Name = "tsm_ADRDIR"
        Me.tsm_ADRDIR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_ADRDIR.Size = New System.Drawing.Size(377, 22)
        Me.tsm_ADRDIR.Text = "A&dresse"
        '
        'tsm_BLADIR
        '
        Me.tsm_BLADIR.Name = "tsm_BLADIR"
        Me.tsm_BLADIR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BLADIR.Size = New System.Drawing.Size(377, 22)
        Me.tsm_BLADIR.Text = "&Blatt"
        '
        'tsm_ME
        '
        Me.tsm_ME.Name = "tsm_ME"
        Me.tsm_ME.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_ME.Size = New System.Drawing.Size(377, 22)
        Me.tsm_ME.Text = "&Mengenermittlung"
        '
        'ToolStripSeparator68
        '
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_MEKOR
        '
        Me.tsm_MEKOR.Name = "tsm_MEKOR"
        Me.tsm_MEKOR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsm_MEKOR.Size = New System.Drawing.Size(377, 22)
        Me.tsm_MEKOR.Text = "&Korrektur der aktuellen Zeile"
        Me.tsm_MEKOR.ToolTipText = "Änderung des aktuellen Ansatzes."
        '
        'tsm_MEPLUS
        '
        Me.tsm_MEPLUS.Name = "tsm_MEPLUS"
        Me.tsm_MEPLUS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.tsm_MEPLUS.Size = New System.Drawing.Size(377, 22)
        Me.tsm_MEPLUS.Text = "Aktuelle Zeile + 1"
        '
        'tsm_MEMINUS
        '
        Me.tsm_MEMINUS.Name = "tsm_MEMINUS"
        Me.tsm_MEMINUS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.tsm_MEMINUS.Size = New System.Drawing.Size(377, 22)
        Me.tsm_MEMINUS.Text = "Aktuelle Zeile - 1"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_BTEXTE
        '
        Me.tsm_BTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tst_T1, Me.tst_T2, Me.tst_T3, Me.tst_T4, Me.tst_T5, Me.tst_T6, Me.tst_T7, Me.tst_T8, Me.tst_T9, Me.tst_T0, Me.ToolStripSeparator25})
        Me.tsm_BTEXTE.Name = "tsm_BTEXTE"
        Me.tsm_BTEXTE.Size = New System.Drawing.Size(91, 27)
        Me.tsm_BTEXTE.Text = "&Benutzertexte"
        Me.tsm_BTEXTE.ToolTipText = "Benutzertexte 1,2,...,9"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(257, 6)
        '
        'tst_T1
        '
        Me.tst_T1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T1.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T1.ForeColor = System.Drawing.Color.Blue
        Me.tst_T1.MaxLength = 56
        Me.tst_T1.Name = "tst_T1"
        Me.tst_T1.Size = New System.Drawing.Size(200, 21)
        Me.tst_T1.ToolTipText = "Benutzertext 1"
        '
        'tst_T2
        '
        Me.tst_T2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T2.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T2.ForeColor = System.Drawing.Color.Blue
        Me.tst_T2.MaxLength = 56
        Me.tst_T2.Name = "tst_T2"
        Me.tst_T2.Size = New System.Drawing.Size(200, 21)
        Me.tst_T2.ToolTipText = "Benutzertext 2"
        '
        'tst_T3
        '
        Me.tst_T3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T3.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T3.ForeColor = System.Drawing.Color.Blue
        Me.tst_T3.MaxLength = 56
        Me.tst_T3.Name = "tst_T3"
        Me.tst_T3.Size = New System.Drawing.Size(200, 21)
        Me.tst_T3.ToolTipText = "Benutzertext 3"
        '
        'tst_T4
        '
        Me.tst_T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T4.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T4.ForeColor = System.Drawing.Color.Blue
        Me.tst_T4.MaxLength = 56
        Me.tst_T4.Name = "tst_T4"
        Me.tst_T4.Size = New System.Drawing.Size(200, 21)
        Me.tst_T4.ToolTipText = "Benutzertext 4"
        '
        'tst_T5
        '
        Me.tst_T5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T5.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T5.ForeColor = System.Drawing.Color.Blue
        Me.tst_T5.MaxLength = 56
        Me.tst_T5.Name = "tst_T5"
        Me.tst_T5.Size = New System.Drawing.Size(200, 21)
        Me.tst_T5.ToolTipText = "Benutzertext 5"
        '
        'tst_T6
        '
        Me.tst_T6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T6.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T6.ForeColor = System.Drawing.Color.Blue
        Me.tst_T6.MaxLength = 56
        Me.tst_T6.Name = "tst_T6"
        Me.tst_T6.Size = New System.Drawing.Size(200, 21)
        Me.tst_T6.ToolTipText = "Benutzertext 6"
        '
        'tst_T7
        '
        Me.tst_T7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T7.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T7.ForeColor = System.Drawing.Color.Blue
        Me.tst_T7.MaxLength = 56
        Me.tst_T7.Name = "tst_T7"
        Me.tst_T7.Size = New System.Drawing.Size(200, 21)
        Me.tst_T7.ToolTipText = "Benutzertext 7"
        '
        'tst_T8
        '
        Me.tst_T8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T8.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T8.ForeColor = System.Drawing.Color.Blue
        Me.tst_T8.MaxLength = 56
        Me.tst_T8.Name = "tst_T8"
        Me.tst_T8.Size = New System.Drawing.Size(200, 21)
        Me.tst_T8.ToolTipText = "Benutzertext 8"
        '
        'tst_T9
        '
        Me.tst_T9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T9.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T9.ForeColor = System.Drawing.Color.Blue
        Me.tst_T9.MaxLength = 56
        Me.tst_T9.Name = "tst_T9"
        Me.tst_T9.Size = New System.Drawing.Size(200, 21)
        Me.tst_T9.ToolTipText = "Benutzertext 9"
        '
        'tst_T0
        '
        Me.tst_T0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T0.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T0.ForeColor = System.Drawing.Color.Blue
        Me.tst_T0.MaxLength = 56
        Me.tst_T0.Name = "tst_T0"
        Me.tst_T0.Size = New System.Drawing.Size(200, 21)
        Me.tst_T0.ToolTipText = "Benutzertext 10"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator61, Me.tst_Blatt, Me.tst_Adresse, Me.tst_Term, Me.tst_Umsatz, Me.tst_KOM_9, Me.ToolStripSeparator56})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(86, 27)
        Me.tsm_MTEXTE.Text = "&Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Blatt
        '
        Me.tst_Blatt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Blatt.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Blatt.ForeColor = System.Drawing.Color.Blue
        Me.tst_Blatt.MaxLength = 50
        Me.tst_Blatt.Name = "tst_Blatt"
        Me.tst_Blatt.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Adresse
        '
        Me.tst_Adresse.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Adresse.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Adresse.ForeColor = System.Drawing.Color.Blue
        Me.tst_Adresse.MaxLength = 50
        Me.tst_Adresse.Name = "tst_Adresse"
        Me.tst_Adresse.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Term
        '
        Me.tst_Term.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Term.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Term.ForeColor = System.Drawing.Color.Blue
        Me.tst_Term.MaxLength = 50
        Me.tst_Term.Name = "tst_Term"
        Me.tst_Term.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Umsatz
        '
        Me.tst_Umsatz.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Umsatz.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Umsatz.ForeColor = System.Drawing.Color.Blue
        Me.tst_Umsatz.MaxLength = 50
        Me.tst_Umsatz.Name = "tst_Umsatz"
        Me.tst_Umsatz.Size = New System.Drawing.Size(200, 21)
        '
        'tst_KOM_9
        '
        Me.tst_KOM_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_KOM_9.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_KOM_9.ForeColor = System.Drawing.Color.Blue
        Me.tst_KOM_9.MaxLength = 50
        Me.tst_KOM_9.Name = "tst_KOM_9"
        Me.tst_KOM_9.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_1BLATT, Me.ToolStripSeparator57, Me.tsm_BLATT_SORT, Me.tsm_F8, Me.tsm_KTR, Me.tsm_RF_REB, Me.tsm_F00, Me.tsm_F91, Me.ToolStripSeparator35, Me.tsm_NOR, Me.tsm_SUM, Me.tsm_HIL, Me.tsm_KOM, Me.tsm_ERG, Me.tsm_GRID, Me.tsm_SCHRIST, Me.ToolStripSeparator9, Me.tsm_GRAFIK, Me.ToolStripSeparator28, Me.tsm_POLI, Me.tsm_ANZ_LT, Me.tsm_DD_KOM, Me.ToolStripSeparator18, Me.tsm_POPRO, Me.tsm_KEIN_BLA, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator2, Me.tst_LBNR, Me.ToolStripSeparator33, Me.tst_IX, Me.ToolStripSeparator62, Me.tst_MEVOR, Me.ToolStripSeparator67})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 27)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_1BLATT
        '
        Me.tsm_1BLATT.CheckOnClick = True
        Me.tsm_1BLATT.Name = "tsm_1BLATT"
        Me.tsm_1BLATT.Size = New System.Drawing.Size(303, 22)
        Me.tsm_1BLATT.Text = "Nur aktuelles Blatt anzeigen"
        Me.tsm_1BLATT.ToolTipText = "Aktiviert: Es werden nur die Daten des aktuellen Aufmaßblattes angezeigt."
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_BLATT_SORT
        '
        Me.tsm_BLATT_SORT.CheckOnClick = True
        Me.tsm_BLATT_SORT.Name = "tsm_BLATT_SORT"
        Me.tsm_BLATT_SORT.Size = New System.Drawing.Size(303, 22)
        Me.tsm_BLATT_SORT.Text = "Inhalt der Blätter aufsteigend sortieren"
        Me.tsm_BLATT_SORT.ToolTipText = "Aktiviert: Die Blätter werden aufsteigend sortiert ansonsten absteigend."
        '
        'tsm_F8
        '
        Me.tsm_F8.CheckOnClick = True
        Me.tsm_F8.Name = "tsm_F8"
        Me.tsm_F8.Size = New System.Drawing.Size(303, 22)
        Me.tsm_F8.Text = "Nach Speichern: Blattsummenanzeige"
        Me.tsm_F8.ToolTipText = "Aktiviert: Nach dem Speichern werden sofort die Blattsummen angezeigt."
        '
        'tsm_KTR
        '
        Me.tsm_KTR.CheckOnClick = True
        Me.tsm_KTR.Name = "tsm_KTR"
        Me.tsm_KTR.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KTR.Text = "Kostenträgererfassung"
        Me.tsm_KTR.ToolTipText = "Aktiviert: Je Ansatz kann ein Kostenträger eingegeben werden."
        '
        'tsm_RF_REB
        '
        Me.tsm_RF_REB.CheckOnClick = True
        Me.tsm_RF_REB.Name = "tsm_RF_REB"
        Me.tsm_RF_REB.Size = New System.Drawing.Size(303, 22)
        Me.tsm_RF_REB.Text = "REB Eingabereihenfolge"
        Me.tsm_RF_REB.ToolTipText = "Aktiviert: Die Eingabe der Felder erfolgt nach der Reihenfolge der REB, also KZ--" &
    "Kommentar--Faktor--Formelnummer"
        '
        'tsm_F00
        '
        Me.tsm_F00.CheckOnClick = True
        Me.tsm_F00.Name = "tsm_F00"
        Me.tsm_F00.Size = New System.Drawing.Size(303, 22)
        Me.tsm_F00.Text = "Formel '00' einzeilig"
        Me.tsm_F00.ToolTipText = "Aktiviert: Bei der Formel '00' werden nur 5 Werte eingegeben."
        '
        'tsm_F91
        '
        Me.tsm_F91.CheckOnClick = True
        Me.tsm_F91.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator78, Me.tsm_F91_1, Me.tsm_F91_2, Me.tsm_F91_3, Me.tsm_F91_4, Me.tsm_F91_5, Me.ToolStripSeparator79})
        Me.tsm_F91.Name = "tsm_F91"
        Me.tsm_F91.Size = New System.Drawing.Size(303, 22)
        Me.tsm_F91.Text = "Zeilen für Ansatz/Kommentar"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(109, 6)
        '
        'tsm_F91_1
        '
        Me.tsm_F91_1.Name = "tsm_F91_1"
        Me.tsm_F91_1.Size = New System.Drawing.Size(112, 22)
        Me.tsm_F91_1.Text = "1-zeilig"
        '
        'tsm_F91_2
        '
        Me.tsm_F91_2.Name = "tsm_F91_2"
        Me.tsm_F91_2.Size = New System.Drawing.Size(112, 22)
        Me.tsm_F91_2.Text = "2-zeilig"
        '
        'tsm_F91_3
        '
        Me.tsm_F91_3.Name = "tsm_F91_3"
        Me.tsm_F91_3.Size = New System.Drawing.Size(112, 22)
        Me.tsm_F91_3.Text = "3-zeilig"
        '
        'tsm_F91_4
        '
        Me.tsm_F91_4.Name = "tsm_F91_4"
        Me.tsm_F91_4.Size = New System.Drawing.Size(112, 22)
        Me.tsm_F91_4.Text = "4-zeilig"
        '
        'tsm_F91_5
        '
        Me.tsm_F91_5.Name = "tsm_F91_5"
        Me.tsm_F91_5.Size = New System.Drawing.Size(112, 22)
        Me.tsm_F91_5.Text = "5-zeilig"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(109, 6)
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_NOR
        '
        Me.tsm_NOR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_NOR_FETT, Me.ToolStripSeparator70, Me.tsm_NOR_Standard, Me.ToolStripSeparator42, Me.tsm_NOR_LightBlue, Me.tsm_NOR_LightGray, Me.tsm_NOR_LightGreen, Me.tsm_NOR_LightYellow, Me.tsm_NOR_LavenderBlush, Me.tsm_NOR_MintCream, Me.tsm_NOR_Honeydew, Me.tsm_NOR_WhiteSmoke, Me.tsm_NOR_Wheat, Me.tsm_NOR_Pink, Me.tsm_NOR_Violet, Me.ToolStripSeparator40})
        Me.tsm_NOR.Name = "tsm_NOR"
        Me.tsm_NOR.Size = New System.Drawing.Size(303, 22)
        Me.tsm_NOR.Text = "Einstellungen 'Normale Rechenzeile'"
        '
        'tsm_NOR_FETT
        '
        Me.tsm_NOR_FETT.CheckOnClick = True
        Me.tsm_NOR_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_NOR_FETT.Name = "tsm_NOR_FETT"
        Me.tsm_NOR_FETT.Size = New System.Drawing.Size(193, 22)
        Me.tsm_NOR_FETT.Text = "Eingaben hervorheben"
        Me.tsm_NOR_FETT.ToolTipText = "Aktiviert: Die eingegebenen Werte werden 'Fett' angezeigt."
        '
        'ToolStripSeparator70
        '
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_NOR_Standard
        '
        Me.tsm_NOR_Standard.CheckOnClick = True
        Me.tsm_NOR_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_NOR_Standard.Name = "tsm_NOR_Standard"
        Me.tsm_NOR_Standard.Size = New System.Drawing.Size(193, 22)
        Me.tsm_NOR_Standard.Text = "Standardwerte"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_NOR_LightBlue
        '
        Me.tsm_NOR_LightBlue.AutoSize = False
        Me.tsm_NOR_LightBlue.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_NOR_LightBlue.CheckOnClick = True
        Me.tsm_NOR_LightBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_LightBlue.Name = "tsm_NOR_LightBlue"
        Me.tsm_NOR_LightBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_LightBlue.Text = "LightBlue"
        '
        'tsm_NOR_LightGray
        '
        Me.tsm_NOR_LightGray.AutoSize = False
        Me.tsm_NOR_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_NOR_LightGray.CheckOnClick = True
        Me.tsm_NOR_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_LightGray.Name = "tsm_NOR_LightGray"
        Me.tsm_NOR_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_LightGray.Text = "LightGray"
        '
        'tsm_NOR_LightGreen
        '
        Me.tsm_NOR_LightGreen.AutoSize = False
        Me.tsm_NOR_LightGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_NOR_LightGreen.CheckOnClick = True
        Me.tsm_NOR_LightGreen.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_LightGreen.Name = "tsm_NOR_LightGreen"
        Me.tsm_NOR_LightGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_LightGreen.Text = "LightGreen"
        '
        'tsm_NOR_LightYellow
        '
        Me.tsm_NOR_LightYellow.AutoSize = False
        Me.tsm_NOR_LightYellow.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_NOR_LightYellow.CheckOnClick = True
        Me.tsm_NOR_LightYellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_LightYellow.Name = "tsm_NOR_LightYellow"
        Me.tsm_NOR_LightYellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_LightYellow.Text = "LightYellow"
        '
        'tsm_NOR_LavenderBlush
        '
        Me.tsm_NOR_LavenderBlush.AutoSize = False
        Me.tsm_NOR_LavenderBlush.BackColor = System.Drawing.Color.LavenderBlush
        Me.tsm_NOR_LavenderBlush.CheckOnClick = True
        Me.tsm_NOR_LavenderBlush.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_LavenderBlush.Name = "tsm_NOR_LavenderBlush"
        Me.tsm_NOR_LavenderBlush.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_LavenderBlush.Text = "LavenderBlush"
        '
        'tsm_NOR_MintCream
        '
        Me.tsm_NOR_MintCream.AutoSize = False
        Me.tsm_NOR_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_NOR_MintCream.CheckOnClick = True
        Me.tsm_NOR_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_MintCream.Name = "tsm_NOR_MintCream"
        Me.tsm_NOR_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_MintCream.Text = "MintCream"
        '
        'tsm_NOR_Honeydew
        '
        Me.tsm_NOR_Honeydew.AutoSize = False
        Me.tsm_NOR_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_NOR_Honeydew.CheckOnClick = True
        Me.tsm_NOR_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_Honeydew.Name = "tsm_NOR_Honeydew"
        Me.tsm_NOR_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_Honeydew.Text = "Honeydew"
        '
        'tsm_NOR_WhiteSmoke
        '
        Me.tsm_NOR_WhiteSmoke.AutoSize = False
        Me.tsm_NOR_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_NOR_WhiteSmoke.CheckOnClick = True
        Me.tsm_NOR_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_WhiteSmoke.Name = "tsm_NOR_WhiteSmoke"
        Me.tsm_NOR_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_WhiteSmoke.Text = "WhiteSmoke"
        '
        'tsm_NOR_Wheat
        '
        Me.tsm_NOR_Wheat.AutoSize = False
        Me.tsm_NOR_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_NOR_Wheat.CheckOnClick = True
        Me.tsm_NOR_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_Wheat.Name = "tsm_NOR_Wheat"
        Me.tsm_NOR_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_Wheat.Text = "Wheat"
        '
        'tsm_NOR_Pink
        '
        Me.tsm_NOR_Pink.AutoSize = False
        Me.tsm_NOR_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_NOR_Pink.CheckOnClick = True
        Me.tsm_NOR_Pink.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_Pink.Name = "tsm_NOR_Pink"
        Me.tsm_NOR_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_Pink.Text = "Pink"
        '
        'tsm_NOR_Violet
        '
        Me.tsm_NOR_Violet.AutoSize = False
        Me.tsm_NOR_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_NOR_Violet.CheckOnClick = True
        Me.tsm_NOR_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_NOR_Violet.Name = "tsm_NOR_Violet"
        Me.tsm_NOR_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_NOR_Violet.Text = "Violet"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_SUM
        '
        Me.tsm_SUM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_SUM_FETT, Me.ToolStripSeparator26, Me.tsm_SUM_Standard, Me.ToolStripSeparator76, Me.tsm_SUM_LightBlue, Me.tsm_SUM_LightGray, Me.tsm_SUM_LightGreen, Me.tsm_SUM_LightYellow, Me.tsm_SUM_LavenderBlush, Me.tsm_SUM_MintCream, Me.tsm_SUM_Honeydew, Me.tsm_SUM_WhiteSmoke, Me.tsm_SUM_Wheat, Me.tsm_SUM_Pink, Me.tsm_SUM_Violet, Me.ToolStripSeparator77})
        Me.tsm_SUM.Name = "tsm_SUM"
        Me.tsm_SUM.Size = New System.Drawing.Size(303, 22)
        Me.tsm_SUM.Text = "Einstellungen 'Zwischensummenzeile'"
        '
        'tsm_SUM_FETT
        '
        Me.tsm_SUM_FETT.CheckOnClick = True
        Me.tsm_SUM_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SUM_FETT.Name = "tsm_SUM_FETT"
        Me.tsm_SUM_FETT.Size = New System.Drawing.Size(193, 22)
        Me.tsm_SUM_FETT.Text = "Eingaben hervorheben"
        Me.tsm_SUM_FETT.ToolTipText = "Aktiviert: Die eingegebenen Werte werden 'Fett' angezeigt."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_SUM_Standard
        '
        Me.tsm_SUM_Standard.CheckOnClick = True
        Me.tsm_SUM_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_SUM_Standard.Name = "tsm_SUM_Standard"
        Me.tsm_SUM_Standard.Size = New System.Drawing.Size(193, 22)
        Me.tsm_SUM_Standard.Text = "Standardwerte"
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_SUM_LightBlue
        '
        Me.tsm_SUM_LightBlue.AutoSize = False
        Me.tsm_SUM_LightBlue.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_SUM_LightBlue.CheckOnClick = True
        Me.tsm_SUM_LightBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_LightBlue.Name = "tsm_SUM_LightBlue"
        Me.tsm_SUM_LightBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_LightBlue.Text = "LightBlue"
        '
        'tsm_SUM_LightGray
        '
        Me.tsm_SUM_LightGray.AutoSize = False
        Me.tsm_SUM_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_SUM_LightGray.CheckOnClick = True
        Me.tsm_SUM_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_LightGray.Name = "tsm_SUM_LightGray"
        Me.tsm_SUM_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_LightGray.Text = "LightGray"
        '
        'tsm_SUM_LightGreen
        '
        Me.tsm_SUM_LightGreen.AutoSize = False
        Me.tsm_SUM_LightGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_SUM_LightGreen.CheckOnClick = True
        Me.tsm_SUM_LightGreen.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_LightGreen.Name = "tsm_SUM_LightGreen"
        Me.tsm_SUM_LightGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_LightGreen.Text = "LightGreen"
        '
        'tsm_SUM_LightYellow
        '
        Me.tsm_SUM_LightYellow.AutoSize = False
        Me.tsm_SUM_LightYellow.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_SUM_LightYellow.CheckOnClick = True
        Me.tsm_SUM_LightYellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_LightYellow.Name = "tsm_SUM_LightYellow"
        Me.tsm_SUM_LightYellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_LightYellow.Text = "LightYellow"
        '
        'tsm_SUM_LavenderBlush
        '
        Me.tsm_SUM_LavenderBlush.AutoSize = False
        Me.tsm_SUM_LavenderBlush.BackColor = System.Drawing.Color.LavenderBlush
        Me.tsm_SUM_LavenderBlush.CheckOnClick = True
        Me.tsm_SUM_LavenderBlush.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_LavenderBlush.Name = "tsm_SUM_LavenderBlush"
        Me.tsm_SUM_LavenderBlush.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_LavenderBlush.Text = "LavenderBlush"
        '
        'tsm_SUM_MintCream
        '
        Me.tsm_SUM_MintCream.AutoSize = False
        Me.tsm_SUM_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_SUM_MintCream.CheckOnClick = True
        Me.tsm_SUM_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_MintCream.Name = "tsm_SUM_MintCream"
        Me.tsm_SUM_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_MintCream.Text = "MintCream"
        '
        'tsm_SUM_Honeydew
        '
        Me.tsm_SUM_Honeydew.AutoSize = False
        Me.tsm_SUM_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_SUM_Honeydew.CheckOnClick = True
        Me.tsm_SUM_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_Honeydew.Name = "tsm_SUM_Honeydew"
        Me.tsm_SUM_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_Honeydew.Text = "Honeydew"
        '
        'tsm_SUM_WhiteSmoke
        '
        Me.tsm_SUM_WhiteSmoke.AutoSize = False
        Me.tsm_SUM_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_SUM_WhiteSmoke.CheckOnClick = True
        Me.tsm_SUM_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_WhiteSmoke.Name = "tsm_SUM_WhiteSmoke"
        Me.tsm_SUM_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_WhiteSmoke.Text = "WhiteSmoke"
        '
        'tsm_SUM_Wheat
        '
        Me.tsm_SUM_Wheat.AutoSize = False
        Me.tsm_SUM_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_SUM_Wheat.CheckOnClick = True
        Me.tsm_SUM_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_Wheat.Name = "tsm_SUM_Wheat"
        Me.tsm_SUM_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_Wheat.Text = "Wheat"
        '
        'tsm_SUM_Pink
        '
        Me.tsm_SUM_Pink.AutoSize = False
        Me.tsm_SUM_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_SUM_Pink.CheckOnClick = True
        Me.tsm_SUM_Pink.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_Pink.Name = "tsm_SUM_Pink"
        Me.tsm_SUM_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_Pink.Text = "Pink"
        '
        'tsm_SUM_Violet
        '
        Me.tsm_SUM_Violet.AutoSize = False
        Me.tsm_SUM_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_SUM_Violet.CheckOnClick = True
        Me.tsm_SUM_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_SUM_Violet.Name = "tsm_SUM_Violet"
        Me.tsm_SUM_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_SUM_Violet.Text = "Violet"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_HIL
        '
        Me.tsm_HIL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_HIL_FETT, Me.ToolStripSeparator51, Me.tsm_HIL_Standard, Me.ToolStripSeparator43, Me.tsm_HIL_Honeydew, Me.tsm_HIL_WhiteSmoke, Me.tsm_HIL_MintCream, Me.tsm_HIL_Wheat, Me.tsm_HIL_LightGray, Me.tsm_HIL_LigthGreen, Me.tsm_HIL_Pink, Me.tsm_HIL_Yellow, Me.tsm_HIL_Gray, Me.tsm_HIL_CornflowerBlue, Me.tsm_HIL_Violet, Me.tsm_HIL_Red, Me.ToolStripSeparator44})
        Me.tsm_HIL.Name = "tsm_HIL"
        Me.tsm_HIL.Size = New System.Drawing.Size(303, 22)
        Me.tsm_HIL.Text = "Einstellungen 'Hilfsrechenzeile'"
        '
        'tsm_HIL_FETT
        '
        Me.tsm_HIL_FETT.CheckOnClick = True
        Me.tsm_HIL_FETT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_HIL_FETT.Name = "tsm_HIL_FETT"
        Me.tsm_HIL_FETT.Size = New System.Drawing.Size(193, 22)
        Me.tsm_HIL_FETT.Text = "Eingaben hervorheben"
        Me.tsm_HIL_FETT.ToolTipText = "Aktiviert: Die eingegebenen Werte werden 'Fett' angezeigt."
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_HIL_Standard
        '
        Me.tsm_HIL_Standard.CheckOnClick = True
        Me.tsm_HIL_Standard.Font = New System.Drawing.Font("Courier New", 8.0!)
        Me.tsm_HIL_Standard.Name = "tsm_HIL_Standard"
        Me.tsm_HIL_Standard.Size = New System.Drawing.Size(193, 22)
        Me.tsm_HIL_Standard.Text = "Standardwerte"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_HIL_Honeydew
        '
        Me.tsm_HIL_Honeydew.AutoSize = False
        Me.tsm_HIL_Honeydew.BackColor = System.Drawing.Color.Honeydew
        Me.tsm_HIL_Honeydew.CheckOnClick = True
        Me.tsm_HIL_Honeydew.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Honeydew.Name = "tsm_HIL_Honeydew"
        Me.tsm_HIL_Honeydew.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Honeydew.Text = "Honeydew"
        '
        'tsm_HIL_WhiteSmoke
        '
        Me.tsm_HIL_WhiteSmoke.AutoSize = False
        Me.tsm_HIL_WhiteSmoke.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tsm_HIL_WhiteSmoke.CheckOnClick = True
        Me.tsm_HIL_WhiteSmoke.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_WhiteSmoke.Name = "tsm_HIL_WhiteSmoke"
        Me.tsm_HIL_WhiteSmoke.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_WhiteSmoke.Text = "WhiteSmoke"
        '
        'tsm_HIL_MintCream
        '
        Me.tsm_HIL_MintCream.AutoSize = False
        Me.tsm_HIL_MintCream.BackColor = System.Drawing.Color.MintCream
        Me.tsm_HIL_MintCream.CheckOnClick = True
        Me.tsm_HIL_MintCream.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_MintCream.Name = "tsm_HIL_MintCream"
        Me.tsm_HIL_MintCream.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_MintCream.Text = "MintCream"
        '
        'tsm_HIL_Wheat
        '
        Me.tsm_HIL_Wheat.AutoSize = False
        Me.tsm_HIL_Wheat.BackColor = System.Drawing.Color.Wheat
        Me.tsm_HIL_Wheat.CheckOnClick = True
        Me.tsm_HIL_Wheat.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Wheat.Name = "tsm_HIL_Wheat"
        Me.tsm_HIL_Wheat.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Wheat.Text = "Wheat"
        '
        'tsm_HIL_LightGray
        '
        Me.tsm_HIL_LightGray.AutoSize = False
        Me.tsm_HIL_LightGray.BackColor = System.Drawing.Color.LightGray
        Me.tsm_HIL_LightGray.CheckOnClick = True
        Me.tsm_HIL_LightGray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_LightGray.Name = "tsm_HIL_LightGray"
        Me.tsm_HIL_LightGray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_LightGray.Text = "LightGray"
        '
        'tsm_HIL_LigthGreen
        '
        Me.tsm_HIL_LigthGreen.AutoSize = False
        Me.tsm_HIL_LigthGreen.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_HIL_LigthGreen.CheckOnClick = True
        Me.tsm_HIL_LigthGreen.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_LigthGreen.Name = "tsm_HIL_LigthGreen"
        Me.tsm_HIL_LigthGreen.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_LigthGreen.Text = "LightGreen"
        '
        'tsm_HIL_Pink
        '
        Me.tsm_HIL_Pink.AutoSize = False
        Me.tsm_HIL_Pink.BackColor = System.Drawing.Color.Pink
        Me.tsm_HIL_Pink.CheckOnClick = True
        Me.tsm_HIL_Pink.Font = New System.Drawing.Font("Courier New", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_HIL_Pink.Name = "tsm_HIL_Pink"
        Me.tsm_HIL_Pink.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Pink.Text = "Pink"
        '
        'tsm_HIL_Yellow
        '
        Me.tsm_HIL_Yellow.AutoSize = False
        Me.tsm_HIL_Yellow.BackColor = System.Drawing.Color.Yellow
        Me.tsm_HIL_Yellow.CheckOnClick = True
        Me.tsm_HIL_Yellow.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Yellow.Name = "tsm_HIL_Yellow"
        Me.tsm_HIL_Yellow.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Yellow.Text = "Yellow"
        '
        'tsm_HIL_Gray
        '
        Me.tsm_HIL_Gray.AutoSize = False
        Me.tsm_HIL_Gray.BackColor = System.Drawing.Color.Gray
        Me.tsm_HIL_Gray.CheckOnClick = True
        Me.tsm_HIL_Gray.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Gray.Name = "tsm_HIL_Gray"
        Me.tsm_HIL_Gray.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Gray.Text = "Gray"
        '
        'tsm_HIL_CornflowerBlue
        '
        Me.tsm_HIL_CornflowerBlue.AutoSize = False
        Me.tsm_HIL_CornflowerBlue.BackColor = System.Drawing.Color.CornflowerBlue
        Me.tsm_HIL_CornflowerBlue.CheckOnClick = True
        Me.tsm_HIL_CornflowerBlue.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_CornflowerBlue.Name = "tsm_HIL_CornflowerBlue"
        Me.tsm_HIL_CornflowerBlue.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_CornflowerBlue.Text = "CornflowerBlue"
        '
        'tsm_HIL_Violet
        '
        Me.tsm_HIL_Violet.AutoSize = False
        Me.tsm_HIL_Violet.BackColor = System.Drawing.Color.Violet
        Me.tsm_HIL_Violet.CheckOnClick = True
        Me.tsm_HIL_Violet.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Violet.Name = "tsm_HIL_Violet"
        Me.tsm_HIL_Violet.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Violet.Text = "Violet"
        '
        'tsm_HIL_Red
        '
        Me.tsm_HIL_Red.AutoSize = False
        Me.tsm_HIL_Red.BackColor = System.Drawing.Color.Red
        Me.tsm_HIL_Red.CheckOnClick = True
        Me.tsm_HIL_Red.Font = New System.Drawing.Font("Courier New", 6.0!)
        Me.tsm_HIL_Red.Name = "tsm_HIL_Red"
        Me.tsm_HIL_Red.Size = New System.Drawing.Size(200, 22)
        Me.tsm_HIL_Red.Text = "Red"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KOM
        '
        Me.tsm_KOM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KOM_FETT, Me.ToolStripSeparator52, Me.tsm_KOM_Standard, Me.ToolStripSeparator45, Me.tsm_KOM_Honeydew, Me.tsm_KOM_WhiteSmoke, Me.tsm_KOM_MintCream, Me.tsm_KOM_Wheat, Me.tsm_KOM_LightGray, Me.tsm_KOM_LigthGreen, Me.tsm_KOM_Pink, Me.tsm_KOM_Yellow, Me.tsm_KOM_Gray, Me.tsm_KOM_CornflowerBlue, Me.tsm_KOM_Violet, Me.tsm_KOM_Red, Me.ToolStripSeparator46})
        Me.tsm_KOM.Name = "tsm_KOM"
        Me.tsm_KOM.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KOM.Text = "Einstellungen 'Kommentarzeile'"
        '
        'tsm_KOM_FETT
        '
        Me.tsm_KOM_FETT.CheckOnClick = True
    End Sub
End Class
