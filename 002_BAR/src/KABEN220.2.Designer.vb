Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEN220))

        Me.tsm_KABUM218.Text = "&Umlageverteilung-->Positionen"
        Me.tsm_KABUM218.ToolTipText = "Verteilen von Umlagen auf markierte Positionen"
        '
        'tsm_KABVA220
        '
        Me.tsm_KABVA220.Name = "tsm_KABVA220"
        Me.tsm_KABVA220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABVA220.Text = "VA Mengenbearbeitung"
        Me.tsm_KABVA220.ToolTipText = "Verwaltung [VA] bzw. Gegenüberstellung der Umsätze der LV | VA Mengen."
        '
        'tsm_KABOP220
        '
        Me.tsm_KABOP220.Name = "tsm_KABOP220"
        Me.tsm_KABOP220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABOP220.Text = "Angebotsoptimierung"
        Me.tsm_KABOP220.ToolTipText = "Verwaltung [VA] bzw. Gegenüberstellung der Umsätze der LV | VA Mengen."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_KABPA218
        '
        Me.tsm_KABPA218.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABPA218.Image = My.Resources.Resources.forwd_16
        Me.tsm_KABPA218.Name = "tsm_KABPA218"
        Me.tsm_KABPA218.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABPA218.Text = "Preis&aktualisierung | Massennachweis"
        Me.tsm_KABPA218.ToolTipText = "Preisaktualisierung (Material...) | Massennachweis | Suchen nach bestimmten EKT's..."
        '
        'tsm_MAT
        '
        Me.tsm_MAT.Name = "tsm_MAT"
        Me.tsm_MAT.Size = New System.Drawing.Size(321, 22)
        Me.tsm_MAT.Text = "Materialpreisaktualisierung aus Materialstamm"
        Me.tsm_MAT.ToolTipText = "Für das aktuelle Projekt werden 'alle' (Material) EKT's mit den aktuellen Materia" &
    "lstammpreisen synchronisiert!"
        '
        'ToolStripSeparator97
        '
        Me.ToolStripSeparator97.Name = "ToolStripSeparator97"
        Me.ToolStripSeparator97.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_KABLE220
        '
        Me.tsm_KABLE220.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABLE220.Image = My.Resources.Resources.forwd_16
        Me.tsm_KABLE220.Name = "tsm_KABLE220"
        Me.tsm_KABLE220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABLE220.Text = "EKT Liste"
        Me.tsm_KABLE220.ToolTipText = "Liste aller EKT's"
        '
        'tsm_EKSAM
        '
        Me.tsm_EKSAM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_EKSAM.Name = "tsm_EKSAM"
        Me.tsm_EKSAM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_EKSAM.Size = New System.Drawing.Size(321, 22)
        Me.tsm_EKSAM.Text = "Sammeländerung EKT"
        Me.tsm_EKSAM.ToolTipText = "Kurzänderung aller EKT's der aktuellen Position"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_KABZW215
        '
        Me.tsm_KABZW215.Name = "tsm_KABZW215"
        Me.tsm_KABZW215.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABZW215.Text = "&Zielwertsuche"
        Me.tsm_KABZW215.ToolTipText = "Beliebigen EP vorgeben"
        '
        'tsm_KABNO220
        '
        Me.tsm_KABNO220.Name = "tsm_KABNO220"
        Me.tsm_KABNO220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABNO220.Text = "Nachtragsoptimierung"
        '
        'tsm_NEUNUM
        '
        Me.tsm_NEUNUM.Name = "tsm_NEUNUM"
        Me.tsm_NEUNUM.Size = New System.Drawing.Size(321, 22)
        Me.tsm_NEUNUM.Text = "Neunummerierung TL"
        Me.tsm_NEUNUM.ToolTipText = "Neunummerierung der Teilleistungen"
        '
        'tsm_KABPF220
        '
        Me.tsm_KABPF220.Name = "tsm_KABPF220"
        Me.tsm_KABPF220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABPF220.Text = "Positionsfaktoren"
        Me.tsm_KABPF220.ToolTipText = "Multiplikation von Einheitspreisen"
        '
        'tsm_KABPV215
        '
        Me.tsm_KABPV215.Name = "tsm_KABPV215"
        Me.tsm_KABPV215.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABPV215.Text = "Positions&variablen"
        Me.tsm_KABPV215.ToolTipText = "Aufrufen der Positionsvariablen"
        '
        'tsm_STAMM_TL
        '
        Me.tsm_STAMM_TL.Name = "tsm_STAMM_TL"
        Me.tsm_STAMM_TL.Size = New System.Drawing.Size(321, 22)
        Me.tsm_STAMM_TL.Text = "Erzeuge Stamm TL"
        Me.tsm_STAMM_TL.ToolTipText = "Erzeugen einer Stamm TL aus kalkulierter TL"
        '
        'tsm_LANG
        '
        Me.tsm_LANG.Name = "tsm_LANG"
        Me.tsm_LANG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_LANG.Size = New System.Drawing.Size(321, 22)
        Me.tsm_LANG.Text = "Langtext&bearbeitung"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(321, 22)
        Me.tsm_F.Text = "Position &finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit einem Klick übernehmen oder mit '" &
    "Enter' in die Trefferliste verzweigen und mit den Pfeiltasten wählen. Mit 'ESC' " &
    "oder 'F7'  abbrechen."
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(321, 22)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        Me.tsm_PRSUCH.ToolTipText = "Referenzprojekte definieren oder hinzufügen"
        '
        'tsm_PRNEU
        '
        Me.tsm_PRNEU.Name = "tsm_PRNEU"
        Me.tsm_PRNEU.Size = New System.Drawing.Size(321, 22)
        Me.tsm_PRNEU.Text = "Projekt&wechsel"
        Me.tsm_PRNEU.ToolTipText = "Anderes Projekt aufrufen"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_KASSM025
        '
        Me.tsm_KASSM025.Name = "tsm_KASSM025"
        Me.tsm_KASSM025.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KASSM025.Text = "Stammdaten&masken"
        Me.tsm_KASSM025.ToolTipText = "Definition der Masken für Stamm-TL, Geräte, Material und Lohn"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_Umschalten
        '
        Me.tsm_Umschalten.Image = CType(resources.GetObject("tsm_Umschalten.Image"), System.Drawing.Image)
        Me.tsm_Umschalten.Name = "tsm_Umschalten"
        Me.tsm_Umschalten.Size = New System.Drawing.Size(321, 22)
        Me.tsm_Umschalten.Text = "Positionsanzeige &umschalten"
        '
        'tsm_EK215
        '
        Me.tsm_EK215.CheckOnClick = True
        Me.tsm_EK215.Image = CType(resources.GetObject("tsm_EK215.Image"), System.Drawing.Image)
        Me.tsm_EK215.Name = "tsm_EK215"
        Me.tsm_EK215.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.tsm_EK215.Size = New System.Drawing.Size(321, 22)
        Me.tsm_EK215.Text = "EKT Eingabe umschalten"
        Me.tsm_EK215.ToolTipText = "Umschalten zwischen EKT Erfassung [Standard] und tabellarischer Erfassung."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(321, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(321, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_PROTO
        '
        Me.tsm_PROTO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsm_PROTO.Image = CType(resources.GetObject("tsm_PROTO.Image"), System.Drawing.Image)
        Me.tsm_PROTO.Name = "tsm_PROTO"
        Me.tsm_PROTO.Size = New System.Drawing.Size(321, 22)
        Me.tsm_PROTO.Text = "Protokollierung aktivieren"
        Me.tsm_PROTO.ToolTipText = "Die Protokollierung wird (de)aktiviert."
        '
        'tsm_KOF
        '
        Me.tsm_KOF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsm_KOF.Image = CType(resources.GetObject("tsm_KOF.Image"), System.Drawing.Image)
        Me.tsm_KOF.Name = "tsm_KOF"
        Me.tsm_KOF.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KOF.Text = "Korrekturfaktor normieren"
        Me.tsm_KOF.ToolTipText = "Korrekturfaktoren = '0' werden auf '1' gesetzt!"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_FARBE_EN220
        '
        Me.tsm_FARBE_EN220.Name = "tsm_FARBE_EN220"
        Me.tsm_FARBE_EN220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_FARBE_EN220.Text = "Maskenhintergrund [240,240,240]"
        Me.tsm_FARBE_EN220.ToolTipText = "Festlegung der Maskenhintergrundfarbe"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_FARBE
        '
        Me.tsm_FARBE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_TLV, Me.tsm_TLH, Me.ToolStripSeparator7, Me.tsm_EKV, Me.tsm_EKH, Me.ToolStripSeparator12, Me.tsm_STA, Me.ToolStripSeparator14})
        Me.tsm_FARBE.Name = "tsm_FARBE"
        Me.tsm_FARBE.Size = New System.Drawing.Size(321, 22)
        Me.tsm_FARBE.Text = "Farben"
        '
        'tsm_TLV
        '
        Me.tsm_TLV.Name = "tsm_TLV"
        Me.tsm_TLV.Size = New System.Drawing.Size(162, 22)
        Me.tsm_TLV.Text = "TL Vordergrund"
        '
        'tsm_TLH
        '
        Me.tsm_TLH.Name = "tsm_TLH"
        Me.tsm_TLH.Size = New System.Drawing.Size(162, 22)
        Me.tsm_TLH.Text = "TL Hintergrund"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(159, 6)
        '
        'tsm_EKV
        '
        Me.tsm_EKV.Name = "tsm_EKV"
        Me.tsm_EKV.Size = New System.Drawing.Size(162, 22)
        Me.tsm_EKV.Text = "EKT Vordergrund"
        '
        'tsm_EKH
        '
        Me.tsm_EKH.Name = "tsm_EKH"
        Me.tsm_EKH.Size = New System.Drawing.Size(162, 22)
        Me.tsm_EKH.Text = "EKT Hintergrund"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(159, 6)
        '
        'tsm_STA
        '
        Me.tsm_STA.Name = "tsm_STA"
        Me.tsm_STA.Size = New System.Drawing.Size(162, 22)
        Me.tsm_STA.Text = "Standardfarben"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(159, 6)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(318, 6)
        '
        'tsm_DRUCKEN
        '
        Me.tsm_DRUCKEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KAL250, Me.tsm_KAL255, Me.ToolStripSeparator32, Me.tsm_KAL265, Me.tsm_KAL266, Me.ToolStripSeparator6, Me.tsm_KAL268, Me.ToolStripSeparator43})
        Me.tsm_DRUCKEN.Name = "tsm_DRUCKEN"
        Me.tsm_DRUCKEN.Size = New System.Drawing.Size(63, 20)
        Me.tsm_DRUCKEN.Text = "&Drucken"
        '
        'tsm_KAL250
        '
        Me.tsm_KAL250.Name = "tsm_KAL250"
        Me.tsm_KAL250.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KAL250.Text = "250 Angebot"
        '
        'tsm_KAL255
        '
        Me.tsm_KAL255.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KAL255_1OZ})
        Me.tsm_KAL255.Name = "tsm_KAL255"
        Me.tsm_KAL255.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KAL255.Text = "255 Urkalkulation"
        '
        'tsm_KAL255_1OZ
        '
        Me.tsm_KAL255_1OZ.CheckOnClick = True
        Me.tsm_KAL255_1OZ.Name = "tsm_KAL255_1OZ"
        Me.tsm_KAL255_1OZ.Size = New System.Drawing.Size(157, 22)
        Me.tsm_KAL255_1OZ.Text = "Nur aktuelle OZ"
        Me.tsm_KAL255_1OZ.ToolTipText = "Aktiviert: Es wird nur die gerade angezeigte Positionen gedruckt."
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_KAL265
        '
        Me.tsm_KAL265.Name = "tsm_KAL265"
        Me.tsm_KAL265.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KAL265.Text = "265 Formblatt 221 [EFB &1a]"
        '
        'tsm_KAL266
        '
        Me.tsm_KAL266.Name = "tsm_KAL266"
        Me.tsm_KAL266.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KAL266.Text = "266 Formblatt 223 [EFB Preis &2]"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_KAL268
        '
        Me.tsm_KAL268.Name = "tsm_KAL268"
        Me.tsm_KAL268.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KAL268.Text = "268 Nachunternehmerleistungen"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_SUCHEN
        '
        Me.tsm_SUCHEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator40, Me.tsm_1O, Me.ToolStripSeparator15, Me.tsnOhne, Me.tsmNegativ, Me.tsmFestpreis, Me.tsmWiedervorlage, Me.ToolStripSeparator47, Me.tsm_GP, Me.tsm_EP, Me.tsm_LV, Me.ToolStripSeparator48, Me.tsmAlle, Me.tsm_POSUCH, Me.ToolStripSeparator35, Me.tsm_Textsuche, Me.ToolStripSeparator37})
        Me.tsm_SUCHEN.Name = "tsm_SUCHEN"
        Me.tsm_SUCHEN.Size = New System.Drawing.Size(146, 20)
        Me.tsm_SUCHEN.Text = "Suchen nach Positionen"
        Me.tsm_SUCHEN.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_1O
        '
        Me.tsm_1O.Name = "tsm_1O"
        Me.tsm_1O.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_1O.Size = New System.Drawing.Size(270, 22)
        Me.tsm_1O.Text = "... 1. nichtkalkulierte Position "
        Me.tsm_1O.ToolTipText = "Suchen nach der 1. nichtkalkulierten Position"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(267, 6)
        '
        'tsnOhne
        '
        Me.tsnOhne.Name = "tsnOhne"
        Me.tsnOhne.Size = New System.Drawing.Size(270, 22)
        Me.tsnOhne.Text = "... ohne Preise"
        Me.tsnOhne.ToolTipText = "Suchen nach Positionen ohne Kalkulierten EP bzw. ohne Festpreis"
        '
        'tsmNegativ
        '
        Me.tsmNegativ.Name = "tsmNegativ"
        Me.tsmNegativ.Size = New System.Drawing.Size(270, 22)
        Me.tsmNegativ.Text = "... mit negativen Preisen"
        '
        'tsmFestpreis
        '
        Me.tsmFestpreis.Name = "tsmFestpreis"
        Me.tsmFestpreis.Size = New System.Drawing.Size(270, 22)
        Me.tsmFestpreis.Text = "... mit Festpreisen"
        '
        'tsmWiedervorlage
        '
        Me.tsmWiedervorlage.Image = CType(resources.GetObject("tsmWiedervorlage.Image"), System.Drawing.Image)
        Me.tsmWiedervorlage.Name = "tsmWiedervorlage"
        Me.tsmWiedervorlage.Size = New System.Drawing.Size(270, 22)
        Me.tsmWiedervorlage.Text = "... zur Wiedervorlage"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_GP
        '
        Me.tsm_GP.Name = "tsm_GP"
        Me.tsm_GP.Size = New System.Drawing.Size(270, 22)
        Me.tsm_GP.Text = "... nach GP's"
        '
        'tsm_EP
        '
        Me.tsm_EP.Name = "tsm_EP"
        Me.tsm_EP.Size = New System.Drawing.Size(270, 22)
        Me.tsm_EP.Text = "... nach EP's"
        Me.tsm_EP.ToolTipText = "Sortierung nach kalkuliertem EP abwärts"
        '
        'tsm_LV
        '
        Me.tsm_LV.Name = "tsm_LV"
        Me.tsm_LV.Size = New System.Drawing.Size(270, 22)
        Me.tsm_LV.Text = "... nach LV Mengen"
        Me.tsm_LV.ToolTipText = "Sortierung nach grössten LV Mengen abwärts"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(267, 6)
        '
        'tsmAlle
        '
        Me.tsmAlle.Name = "tsmAlle"
        Me.tsmAlle.Size = New System.Drawing.Size(270, 22)
        Me.tsmAlle.Text = "... alle anzeigen"
        '
        'tsm_POSUCH
        '
        Me.tsm_POSUCH.Image = CType(resources.GetObject("tsm_POSUCH.Image"), System.Drawing.Image)
        Me.tsm_POSUCH.Name = "tsm_POSUCH"
        Me.tsm_POSUCH.Size = New System.Drawing.Size(270, 22)
        Me.tsm_POSUCH.Text = "... weitere Suchmöglichkeiten"
        Me.tsm_POSUCH.ToolTipText = "NEP Positionen, Positionsarten, Suchen nach..."
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_Textsuche
        '
        Me.tsm_Textsuche.AcceptsReturn = True
        Me.tsm_Textsuche.AcceptsTab = True
        Me.tsm_Textsuche.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_Textsuche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_Textsuche.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_Textsuche.Name = "tsm_Textsuche"
        Me.tsm_Textsuche.Size = New System.Drawing.Size(170, 23)
        Me.tsm_Textsuche.ToolTipText = "Suchen nach Text"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator76, Me.tsm_OZANZ, Me.tsm_POS, Me.tsm_TLANZ, Me.ToolStripSeparator41, Me.tsm_TLNR, Me.tsm_EKNR, Me.ToolStripSeparator17, Me.tsm_MA, Me.tsm_GE, Me.tsm_LO, Me.tsm_ST, Me.ToolStripSeparator84, Me.tsm_STAMM, Me.tsm_STAMM_NAE, Me.tsm_STAMM_VOR, Me.ToolStripSeparator28, Me.tsm_EX215, Me.tsm_POV, Me.tsm_PV, Me.ToolStripSeparator75, Me.tsm_SU, Me.ToolStripSeparator45, Me.tsm_AUFMIT_TL, Me.tsm_F12, Me.ToolStripSeparator73, Me.tsm_AUFMIT_EKT, Me.tsm_AUFMIT_MA, Me.ToolStripSeparator9, Me.DD_KAT_MA, Me.ToolStripSeparator34, Me.DD_KAT_GE, Me.ToolStripSeparator26, Me.DD_KAT_ST, Me.ToolStripSeparator83})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(101, 20)
        Me.tsm_AUF.Text = "&Aufsetzen mit..."
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_OZANZ.Size = New System.Drawing.Size(286, 22)
        Me.tsm_OZANZ.Text = "Positionse&xplorer"
        Me.tsm_OZANZ.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen/Neueinlesen aller " &
    "Positionen."
        '
        'tsm_POS
        '
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(286, 22)
        Me.tsm_POS.Text = "&Positionsnummer"
        '
        'tsm_TLANZ
        '
        Me.tsm_TLANZ.Name = "tsm_TLANZ"
        Me.tsm_TLANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_TLANZ.Size = New System.Drawing.Size(286, 22)
        Me.tsm_TLANZ.Text = "Teilleistungs&anzeige"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_TLNR
        '
        Me.tsm_TLNR.Name = "tsm_TLNR"
        Me.tsm_TLNR.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.tsm_TLNR.Size = New System.Drawing.Size(286, 22)
        Me.tsm_TLNR.Text = "&Teilleistungseingabe"
        '
        'tsm_EKNR
        '
        Me.tsm_EKNR.Name = "tsm_EKNR"
        Me.tsm_EKNR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EKNR.Size = New System.Drawing.Size(286, 22)
        Me.tsm_EKNR.Text = "Erster freier &EKT"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_MA
        '
        Me.tsm_MA.Name = "tsm_MA"
        Me.tsm_MA.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_MA.Size = New System.Drawing.Size(286, 22)
        Me.tsm_MA.Text = "&Material"
        '
        'tsm_GE
        '
        Me.tsm_GE.Name = "tsm_GE"
        Me.tsm_GE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_GE.Size = New System.Drawing.Size(286, 22)
        Me.tsm_GE.Text = "&Gerät"
        '
        'tsm_LO
        '
        Me.tsm_LO.Name = "tsm_LO"
        Me.tsm_LO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_LO.Size = New System.Drawing.Size(286, 22)
        Me.tsm_LO.Text = "&Lohn"
        '
        'tsm_ST
        '
        Me.tsm_ST.Name = "tsm_ST"
        Me.tsm_ST.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_ST.Size = New System.Drawing.Size(286, 22)
        Me.tsm_ST.Text = "&Stammteilleistungen"
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_STAMM
        '
        Me.tsm_STAMM.Name = "tsm_STAMM"
        Me.tsm_STAMM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsm_STAMM.ShowShortcutKeys = False
        Me.tsm_STAMM.Size = New System.Drawing.Size(286, 22)
        Me.tsm_STAMM.Text = "Stammdaten&bereich                     Strg+→"
        Me.tsm_STAMM.ToolTipText = "Es wird mit dem aktuellen Stammdatenbereich aufgesetzt."
        '
        'tsm_STAMM_NAE
        '
        Me.tsm_STAMM_NAE.Name = "tsm_STAMM_NAE"
        Me.tsm_STAMM_NAE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys)
        Me.tsm_STAMM_NAE.ShowShortcutKeys = False
        Me.tsm_STAMM_NAE.Size = New System.Drawing.Size(286, 22)
        Me.tsm_STAMM_NAE.Text = "Nächster Stammdatenbereich Strg+↕"
        Me.tsm_STAMM_NAE.ToolTipText = "Es wird zum nächsten Stammdatenbereich umgeschaltet."
        '
        'tsm_STAMM_VOR
        '
        Me.tsm_STAMM_VOR.Name = "tsm_STAMM_VOR"
        Me.tsm_STAMM_VOR.ShortcutKeyDisplayString = ""
        Me.tsm_STAMM_VOR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up), System.Windows.Forms.Keys)
        Me.tsm_STAMM_VOR.ShowShortcutKeys = False
        Me.tsm_STAMM_VOR.Size = New System.Drawing.Size(286, 22)
        Me.tsm_STAMM_VOR.Text = "Voriger Stammdatenbereich Strg+↕"
        Me.tsm_STAMM_VOR.ToolTipText = "Es wird zum nächsten Stammdatenbereich umgeschaltet."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_EX215
        '
        Me.tsm_EX215.Name = "tsm_EX215"
        Me.tsm_EX215.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_EX215.Size = New System.Drawing.Size(286, 22)
        Me.tsm_EX215.Text = "Kopieren aus Referenz"
        '
        'tsm_POV
        '
        Me.tsm_POV.Name = "tsm_POV"
        Me.tsm_POV.Size = New System.Drawing.Size(286, 22)
        Me.tsm_POV.Text = "Positionsvariable"
        '
        'tsm_PV
        '
        Me.tsm_PV.Name = "tsm_PV"
        Me.tsm_PV.Size = New System.Drawing.Size(286, 22)
        Me.tsm_PV.Text = "Projektvariable"
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_SU
        '
        Me.tsm_SU.Name = "tsm_SU"
        Me.tsm_SU.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_SU.Size = New System.Drawing.Size(286, 22)
        Me.tsm_SU.Text = "Stammdaten &finden"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_AUFMIT_TL
        '
        Me.tsm_AUFMIT_TL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator69, Me.tsm_AUFMIT_TNR, Me.tsm_AUFMIT_SNR, Me.tsm_AUFMIT_BEZ, Me.ToolStripSeparator46, Me.tsm_AUFMIT_RAF, Me.tsm_AUFMIT_RAL, Me.ToolStripSeparator70})
        Me.tsm_AUFMIT_TL.Name = "tsm_AUFMIT_TL"
        Me.tsm_AUFMIT_TL.Size = New System.Drawing.Size(286, 22)
        Me.tsm_AUFMIT_TL.Text = "Aufsetzen in TL..."
        Me.tsm_AUFMIT_TL.ToolTipText = "Wahl des Aufsetzpunktes beim Erfassen von Teileistungen [TL]."
        '
        'ToolStripSeparator69
        '
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_AUFMIT_TNR
        '
        Me.tsm_AUFMIT_TNR.CheckOnClick = True
        Me.tsm_AUFMIT_TNR.Name = "tsm_AUFMIT_TNR"
        Me.tsm_AUFMIT_TNR.Size = New System.Drawing.Size(158, 22)
        Me.tsm_AUFMIT_TNR.Text = "TL &Nummer"
        '
        'tsm_AUFMIT_SNR
        '
        Me.tsm_AUFMIT_SNR.CheckOnClick = True
        Me.tsm_AUFMIT_SNR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_AUFMIT_SNR_FAK})
        Me.tsm_AUFMIT_SNR.Name = "tsm_AUFMIT_SNR"
        Me.tsm_AUFMIT_SNR.Size = New System.Drawing.Size(158, 22)
        Me.tsm_AUFMIT_SNR.Text = "&Stammnummer"
        '
        'tsm_AUFMIT_SNR_FAK
        '
        Me.tsm_AUFMIT_SNR_FAK.CheckOnClick = True
        Me.tsm_AUFMIT_SNR_FAK.Name = "tsm_AUFMIT_SNR_FAK"
        Me.tsm_AUFMIT_SNR_FAK.Size = New System.Drawing.Size(224, 22)
        Me.tsm_AUFMIT_SNR_FAK.Text = "Danach mit Faktor aufsetzen"
        Me.tsm_AUFMIT_SNR_FAK.ToolTipText = "Aktiviert: Nach Eingabe der Stammnummer wird sofort auf das Feld 'Faktor' verzwei" &
    "gt."
        '
        'tsm_AUFMIT_BEZ
        '
        Me.tsm_AUFMIT_BEZ.CheckOnClick = True
        Me.tsm_AUFMIT_BEZ.Name = "tsm_AUFMIT_BEZ"
        Me.tsm_AUFMIT_BEZ.Size = New System.Drawing.Size(158, 22)
        Me.tsm_AUFMIT_BEZ.Text = "&Bezeichnung"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_AUFMIT_RAF
        '
        Me.tsm_AUFMIT_RAF.CheckOnClick = True
        Me.tsm_AUFMIT_RAF.Name = "tsm_AUFMIT_RAF"
        Me.tsm_AUFMIT_RAF.Size = New System.Drawing.Size(158, 22)
        Me.tsm_AUFMIT_RAF.Text = "&Faktor"
        '
        'tsm_AUFMIT_RAL
        '
        Me.tsm_AUFMIT_RAL.CheckOnClick = True
        Me.tsm_AUFMIT_RAL.Name = "tsm_AUFMIT_RAL"
        Me.tsm_AUFMIT_RAL.Size = New System.Drawing.Size(158, 22)
        Me.tsm_AUFMIT_RAL.Text = "&Leistung"
        '
        'ToolStripSeparator70
        '
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_F12
        '
        Me.tsm_F12.Name = "tsm_F12"
        Me.tsm_F12.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.tsm_F12.Size = New System.Drawing.Size(286, 22)
        Me.tsm_F12.Text = "Alle TL markieren"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_AUFMIT_EKT
        '
        Me.tsm_AUFMIT_EKT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator78, Me.tsm_AUFMIT_EKT_ART, Me.tsm_AUFMIT_EKT_BEZ, Me.tsm_AUFMIT_EKT_KA, Me.ToolStripSeparator79, Me.tscb_STAMM, Me.ToolStripSeparator95})
        Me.tsm_AUFMIT_EKT.Name = "tsm_AUFMIT_EKT"
        Me.tsm_AUFMIT_EKT.Size = New System.Drawing.Size(286, 22)
        Me.tsm_AUFMIT_EKT.Text = "Aufsetzen in EKT..."
        Me.tsm_AUFMIT_EKT.ToolTipText = "Wahl des Aufsetzpunktes beim Erfassen von Einzelkostender Teilleistungen [EKT]."
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(178, 6)
        '
        'tsm_AUFMIT_EKT_ART
        '
        Me.tsm_AUFMIT_EKT_ART.CheckOnClick = True
        Me.tsm_AUFMIT_EKT_ART.Name = "tsm_AUFMIT_EKT_ART"
        Me.tsm_AUFMIT_EKT_ART.Size = New System.Drawing.Size(181, 22)
        Me.tsm_AUFMIT_EKT_ART.Text = "Stammdatenart"
        '
        'tsm_AUFMIT_EKT_BEZ
        '
        Me.tsm_AUFMIT_EKT_BEZ.CheckOnClick = True
        Me.tsm_AUFMIT_EKT_BEZ.Name = "tsm_AUFMIT_EKT_BEZ"
        Me.tsm_AUFMIT_EKT_BEZ.Size = New System.Drawing.Size(181, 22)
        Me.tsm_AUFMIT_EKT_BEZ.Text = "Bezeichnung"
        '
        'tsm_AUFMIT_EKT_KA
        '
        Me.tsm_AUFMIT_EKT_KA.CheckOnClick = True
        Me.tsm_AUFMIT_EKT_KA.Name = "tsm_AUFMIT_EKT_KA"
        Me.tsm_AUFMIT_EKT_KA.Size = New System.Drawing.Size(181, 22)
        Me.tsm_AUFMIT_EKT_KA.Text = "Kostenart"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(178, 6)
        '
        'tscb_STAMM
        '
        Me.tscb_STAMM.Items.AddRange(New Object() {"Materialstamm", "Gerätestamm", "Lohnstamm", "", "Egal"})
        Me.tscb_STAMM.Name = "tscb_STAMM"
        Me.tscb_STAMM.Size = New System.Drawing.Size(121, 23)
        Me.tscb_STAMM.ToolTipText = "Diese Stammdaten werden automatisch aktiviert."
        '
        'ToolStripSeparator95
        '
        Me.ToolStripSeparator95.Name = "ToolStripSeparator95"
        Me.ToolStripSeparator95.Size = New System.Drawing.Size(178, 6)
        '
        'tsm_AUFMIT_MA
        '
        Me.tsm_AUFMIT_MA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator71, Me.tsm_AUFMIT_MA_BEZ, Me.tsm_AUFMIT_MA_KOS, Me.tsm_AUFMIT_MA_FAK, Me.ToolStripSeparator72})
        Me.tsm_AUFMIT_MA.Name = "tsm_AUFMIT_MA"
        Me.tsm_AUFMIT_MA.Size = New System.Drawing.Size(286, 22)
        Me.tsm_AUFMIT_MA.Text = "Aufsetzen im EKT nach Artikelnummer..."
        Me.tsm_AUFMIT_MA.ToolTipText = "Nach Eingabe der Artikelnummer Wahl soll der Cursor auf folgendes Feld positionie" &
    "rt werden."
        '
        'ToolStripSeparator71
        '
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(139, 6)
        '
        'tsm_AUFMIT_MA_BEZ
        '
        Me.tsm_AUFMIT_MA_BEZ.CheckOnClick = True
        Me.tsm_AUFMIT_MA_BEZ.Name = "tsm_AUFMIT_MA_BEZ"
        Me.tsm_AUFMIT_MA_BEZ.Size = New System.Drawing.Size(142, 22)
        Me.tsm_AUFMIT_MA_BEZ.Text = "Bezeichnung"
        '
        'tsm_AUFMIT_MA_KOS
        '
        Me.tsm_AUFMIT_MA_KOS.CheckOnClick = True
        Me.tsm_AUFMIT_MA_KOS.Name = "tsm_AUFMIT_MA_KOS"
        Me.tsm_AUFMIT_MA_KOS.Size = New System.Drawing.Size(142, 22)
        Me.tsm_AUFMIT_MA_KOS.Text = "&Kostensatz"
        '
        'tsm_AUFMIT_MA_FAK
        '
        Me.tsm_AUFMIT_MA_FAK.CheckOnClick = True
        Me.tsm_AUFMIT_MA_FAK.Name = "tsm_AUFMIT_MA_FAK"
        Me.tsm_AUFMIT_MA_FAK.Size = New System.Drawing.Size(142, 22)
        Me.tsm_AUFMIT_MA_FAK.Text = "Faktor"
        '
        'ToolStripSeparator72
        '
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(283, 6)
        '
        'DD_KAT_MA
        '
        Me.DD_KAT_MA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DD_KAT_MA.ForeColor = System.Drawing.Color.Black
        Me.DD_KAT_MA.Name = "DD_KAT_MA"
        Me.DD_KAT_MA.Size = New System.Drawing.Size(210, 23)
        Me.DD_KAT_MA.ToolTipText = "Gewünschten Materialkatalog einstellen"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(283, 6)
        '
        'DD_KAT_GE
        '
        Me.DD_KAT_GE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DD_KAT_GE.ForeColor = System.Drawing.Color.Black
        Me.DD_KAT_GE.Name = "DD_KAT_GE"
        Me.DD_KAT_GE.Size = New System.Drawing.Size(210, 23)
        Me.DD_KAT_GE.ToolTipText = "Gewünschten Gerätekatalog einstellen"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(283, 6)
        '
        'DD_KAT_ST
        '
        Me.DD_KAT_ST.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DD_KAT_ST.ForeColor = System.Drawing.Color.Black
        Me.DD_KAT_ST.Name = "DD_KAT_ST"
        Me.DD_KAT_ST.Size = New System.Drawing.Size(210, 23)
        Me.DD_KAT_ST.ToolTipText = "Gewünschten Stammteilleistungskatalog einstellen"
        '
        'ToolStripSeparator83
        '
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_MT
        '
        Me.tsm_MT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator60, Me.tsm_MT_TL, Me.ToolStripMenuItem1, Me.ToolStripSeparator62})
        Me.tsm_MT.Name = "tsm_MT"
        Me.tsm_MT.Size = New System.Drawing.Size(86, 20)
        Me.tsm_MT.Text = "&Maskentexte"
        Me.tsm_MT.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(248, 6)
        '
        'tsm_MT_TL
        '
        Me.tsm_MT_TL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator67, Me.tst_MT_TL_NR_, Me.tst_MT_TL_SNR, Me.tst_MT_TL_BEZ, Me.tst_MT_TL_ME_, Me.tst_MT_TL_RAF, Me.tst_MT_TL_RAL, Me.tst_MT_TL_STD, Me.tst_MT_TL_KOS, Me.tst_MT_TL_ZUL, Me.tst_MT_TL_EP_, Me.ToolStripSeparator68})
        Me.tsm_MT_TL.Name = "tsm_MT_TL"
        Me.tsm_MT_TL.Size = New System.Drawing.Size(251, 22)
        Me.tsm_MT_TL.Text = "TL [Teilleistungen]"
        '
        'ToolStripSeparator67
        '
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(257, 6)
        '
        'tst_MT_TL_NR_
        '
        Me.tst_MT_TL_NR_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_NR_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_NR_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_NR_.MaxLength = 50
        Me.tst_MT_TL_NR_.Name = "tst_MT_TL_NR_"
        Me.tst_MT_TL_NR_.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_SNR
        '
        Me.tst_MT_TL_SNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_SNR.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_SNR.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_SNR.MaxLength = 50
        Me.tst_MT_TL_SNR.Name = "tst_MT_TL_SNR"
        Me.tst_MT_TL_SNR.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_BEZ
        '
        Me.tst_MT_TL_BEZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_BEZ.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_BEZ.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_BEZ.MaxLength = 50
        Me.tst_MT_TL_BEZ.Name = "tst_MT_TL_BEZ"
        Me.tst_MT_TL_BEZ.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_ME_
        '
        Me.tst_MT_TL_ME_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_ME_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_ME_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_ME_.MaxLength = 50
        Me.tst_MT_TL_ME_.Name = "tst_MT_TL_ME_"
        Me.tst_MT_TL_ME_.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_RAF
        '
        Me.tst_MT_TL_RAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_RAF.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_RAF.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_RAF.MaxLength = 50
        Me.tst_MT_TL_RAF.Name = "tst_MT_TL_RAF"
        Me.tst_MT_TL_RAF.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_RAL
        '
        Me.tst_MT_TL_RAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_RAL.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_RAL.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_RAL.MaxLength = 50
        Me.tst_MT_TL_RAL.Name = "tst_MT_TL_RAL"
        Me.tst_MT_TL_RAL.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_STD
        '
        Me.tst_MT_TL_STD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_STD.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_STD.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_STD.MaxLength = 50
        Me.tst_MT_TL_STD.Name = "tst_MT_TL_STD"
        Me.tst_MT_TL_STD.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_KOS
        '
        Me.tst_MT_TL_KOS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_KOS.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_KOS.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_KOS.MaxLength = 50
        Me.tst_MT_TL_KOS.Name = "tst_MT_TL_KOS"
        Me.tst_MT_TL_KOS.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_ZUL
        '
        Me.tst_MT_TL_ZUL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_ZUL.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_ZUL.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_ZUL.MaxLength = 50
        Me.tst_MT_TL_ZUL.Name = "tst_MT_TL_ZUL"
        Me.tst_MT_TL_ZUL.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_TL_EP_
        '
        Me.tst_MT_TL_EP_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_TL_EP_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_TL_EP_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_TL_EP_.MaxLength = 50
        Me.tst_MT_TL_EP_.Name = "tst_MT_TL_EP_"
        Me.tst_MT_TL_EP_.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator68
        '
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(257, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator65, Me.tst_MT_EK_NR_, Me.tst_MT_EK_ART, Me.tst_MT_EK_SNR, Me.tst_MT_EK_BEZ, Me.tst_MT_EK_ME_, Me.tst_MT_EK_KA_, Me.tst_MT_EK_EIS, Me.tst_MT_EK_EIB, Me.tst_MT_EK_KOF, Me.tst_MT_EK_RAF, Me.tst_MT_EK_RAL, Me.tst_MT_EK_STD, Me.tst_MT_EK_KOS, Me.tst_MT_EK_ZUL, Me.tst_MT_EK_EP_, Me.ToolStripSeparator66})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(251, 22)
        Me.ToolStripMenuItem1.Text = "EKT [Einzelkosten der Teilleistung]"
        '
        'ToolStripSeparator65
        '
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(257, 6)
        '
        'tst_MT_EK_NR_
        '
        Me.tst_MT_EK_NR_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_NR_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_NR_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_NR_.MaxLength = 50
        Me.tst_MT_EK_NR_.Name = "tst_MT_EK_NR_"
        Me.tst_MT_EK_NR_.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_ART
        '
        Me.tst_MT_EK_ART.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_ART.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_ART.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_ART.MaxLength = 50
        Me.tst_MT_EK_ART.Name = "tst_MT_EK_ART"
        Me.tst_MT_EK_ART.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_SNR
        '
        Me.tst_MT_EK_SNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_SNR.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_SNR.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_SNR.MaxLength = 50
        Me.tst_MT_EK_SNR.Name = "tst_MT_EK_SNR"
        Me.tst_MT_EK_SNR.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_BEZ
        '
        Me.tst_MT_EK_BEZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_BEZ.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_BEZ.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_BEZ.MaxLength = 50
        Me.tst_MT_EK_BEZ.Name = "tst_MT_EK_BEZ"
        Me.tst_MT_EK_BEZ.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_ME_
        '
        Me.tst_MT_EK_ME_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_ME_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_ME_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_ME_.MaxLength = 50
        Me.tst_MT_EK_ME_.Name = "tst_MT_EK_ME_"
        Me.tst_MT_EK_ME_.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_KA_
        '
        Me.tst_MT_EK_KA_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_KA_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_KA_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_KA_.MaxLength = 50
        Me.tst_MT_EK_KA_.Name = "tst_MT_EK_KA_"
        Me.tst_MT_EK_KA_.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_EIS
        '
        Me.tst_MT_EK_EIS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_EIS.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_EIS.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_EIS.MaxLength = 50
        Me.tst_MT_EK_EIS.Name = "tst_MT_EK_EIS"
        Me.tst_MT_EK_EIS.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_EIB
        '
        Me.tst_MT_EK_EIB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_EIB.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_EIB.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_EIB.MaxLength = 50
        Me.tst_MT_EK_EIB.Name = "tst_MT_EK_EIB"
        Me.tst_MT_EK_EIB.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_KOF
        '
        Me.tst_MT_EK_KOF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_KOF.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_KOF.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_KOF.MaxLength = 50
        Me.tst_MT_EK_KOF.Name = "tst_MT_EK_KOF"
        Me.tst_MT_EK_KOF.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_RAF
        '
        Me.tst_MT_EK_RAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_RAF.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_RAF.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_RAF.MaxLength = 50
        Me.tst_MT_EK_RAF.Name = "tst_MT_EK_RAF"
        Me.tst_MT_EK_RAF.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_RAL
        '
        Me.tst_MT_EK_RAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_RAL.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_RAL.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_RAL.MaxLength = 50
        Me.tst_MT_EK_RAL.Name = "tst_MT_EK_RAL"
        Me.tst_MT_EK_RAL.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_STD
        '
        Me.tst_MT_EK_STD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_STD.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_STD.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_STD.MaxLength = 50
        Me.tst_MT_EK_STD.Name = "tst_MT_EK_STD"
        Me.tst_MT_EK_STD.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_KOS
        '
        Me.tst_MT_EK_KOS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_KOS.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_KOS.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_KOS.MaxLength = 50
        Me.tst_MT_EK_KOS.Name = "tst_MT_EK_KOS"
        Me.tst_MT_EK_KOS.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_ZUL
        '
        Me.tst_MT_EK_ZUL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_ZUL.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_ZUL.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_ZUL.MaxLength = 50
        Me.tst_MT_EK_ZUL.Name = "tst_MT_EK_ZUL"
        Me.tst_MT_EK_ZUL.Size = New System.Drawing.Size(200, 21)
        '
        'tst_MT_EK_EP_
        '
        Me.tst_MT_EK_EP_.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_MT_EK_EP_.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_MT_EK_EP_.ForeColor = System.Drawing.Color.Blue
        Me.tst_MT_EK_EP_.MaxLength = 50
        Me.tst_MT_EK_EP_.Name = "tst_MT_EK_EP_"
        Me.tst_MT_EK_EP_.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(257, 6)
        '
        'ToolStripSeparator62
        '
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(248, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator57, Me.tsm_BATCH, Me.ToolStripSeparator51, Me.tsm_STUSU, Me.tsm_POLI, Me.tsm_OZ2, Me.tsm_VAM, Me.tsm_ZulageInEuro, Me.tsm_EPVONA, Me.tsm_ANZ_LT, Me.tsm_KEIHT, Me.tsm_UEBHT, Me.ToolStripSeparator61, Me.tsm_KFAKTOR, Me.ToolStripSeparator59, Me.tsm_EP_FAK, Me.tsm_ME, Me.tsm_BEZ, Me.ToolStripSeparator49, Me.tsm_KAANZ, Me.ToolStripSeparator39, Me.tsm_FXX, Me.tsm_GRID, Me.tsm_STATL, Me.tsm_SCHRIST, Me.ToolStripSeparator52, Me.tsm_VERDI, Me.ToolStripSeparator99, Me.tsm_MALO, Me.tsm_MAZU, Me.tsm_EKT_NUM, Me.ToolStripSeparator13, Me.tsm_PR, Me.ToolStripSeparator16, Me.tsm_EXPAND_TL, Me.tsm_UEEKT, Me.ToolStripSeparator58, Me.tsm_SYN_RAF, Me.tsm_SYN_RAL, Me.ToolStripSeparator20, Me.tsm_F8, Me.ToolStripSeparator98, Me.tsm_KABPOV, Me.tsm_VNP, Me.tsm_PNP, Me.ToolStripSeparator56, Me.tstb_ZEILE, Me.ToolStripSeparator89})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(381, 6)
        '
        'tsm_BATCH
        '
        Me.tsm_BATCH.CheckOnClick = True
        Me.tsm_BATCH.Name = "tsm_BATCH"
        Me.tsm_BATCH.Size = New System.Drawing.Size(384, 22)
        Me.tsm_BATCH.Text = "Bei Programmstart: Listen im Hintergrund laden"
        Me.tsm_BATCH.ToolTipText = "Aktiviert: Beim Programmstart werden diverse Listen im Hintergrund geladen."
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(381, 6)
        '
        'tsm_STUSU
        '
        Me.tsm_STUSU.CheckOnClick = True
        Me.tsm_STUSU.Name = "tsm_STUSU"
        Me.tsm_STUSU.Size = New System.Drawing.Size(384, 22)
        Me.tsm_STUSU.Text = "&Anzeigen Stufensummen"
        Me.tsm_STUSU.ToolTipText = "Aktiviert: Beim Anklicken einer Stufe werden die Stufensummen berechnet. Nicht ak" &
    "tiviert: Es wird die 1.Position der Stufe angezeigt."
        Me.tsm_STUSU.Visible = False
        '
        'tsm_POLI
        '
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator93, Me.tscb_POLI, Me.ToolStripSeparator94})
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(384, 22)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        '
        'ToolStripSeparator93
        '
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(257, 6)
        '
        'tscb_POLI
        '
        Me.tscb_POLI.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_POLI.Items.AddRange(New Object() {"Beige", "Blau", "Dunkelrot", "Gelb", "Grün", "Rot", "Standard"})
        Me.tscb_POLI.Name = "tscb_POLI"
        Me.tscb_POLI.Size = New System.Drawing.Size(200, 21)
        Me.tscb_POLI.Sorted = True
        Me.tscb_POLI.Text = "LV"
        Me.tscb_POLI.ToolTipText = "Hintergrundfarbe der aktiven Position."
        '
        'ToolStripSeparator94
        '
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OZ2
        '
        Me.tsm_OZ2.CheckOnClick = True
        Me.tsm_OZ2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator108, Me.tsm_OZ2_MGW, Me.ToolStripSeparator109})
        Me.tsm_OZ2.Name = "tsm_OZ2"
        Me.tsm_OZ2.Size = New System.Drawing.Size(384, 22)
        Me.tsm_OZ2.Text = "Anzeige der Position zweizeilig"
        Me.tsm_OZ2.ToolTipText = "Aktiviert: Die OZ wird zweizeilig [mit Ziel-EP] angezeigt."
        '
        'ToolStripSeparator108
        '
        Me.ToolStripSeparator108.Name = "ToolStripSeparator108"
        Me.ToolStripSeparator108.Size = New System.Drawing.Size(144, 6)
        '
        'tsm_OZ2_MGW
        '
        Me.tsm_OZ2_MGW.CheckOnClick = True
        Me.tsm_OZ2_MGW.Name = "tsm_OZ2_MGW"
        Me.tsm_OZ2_MGW.Size = New System.Drawing.Size(147, 22)
        Me.tsm_OZ2_MGW.Text = "Mit Gewerken"
        Me.tsm_OZ2_MGW.ToolTipText = "Aktiviert: Die Stammgewerke werden angezeigt und können in die aktuell angezeigt" &
    "e Position übernommen werden."
        '
        'ToolStripSeparator109
        '
        Me.ToolStripSeparator109.Name = "ToolStripSeparator109"
        Me.ToolStripSeparator109.Size = New System.Drawing.Size(144, 6)
        '
        'tsm_VAM
        '
        Me.tsm_VAM.CheckOnClick = True
        Me.tsm_VAM.Name = "tsm_VAM"
        Me.tsm_VAM.Size = New System.Drawing.Size(384, 22)
        Me.tsm_VAM.Text = "Aktiviert: Anzeige der VA Menge"
        '
        'tsm_ZulageInEuro
        '
        Me.tsm_ZulageInEuro.CheckOnClick = True
        Me.tsm_ZulageInEuro.Name = "tsm_ZulageInEuro"
        Me.tsm_ZulageInEuro.Size = New System.Drawing.Size(384, 22)
        Me.tsm_ZulageInEuro.Text = "Anzeigen der Zulagen in €"
        Me.tsm_ZulageInEuro.ToolTipText = "Aktiviert: Bei den EKT's werden statt der Zuschlagsfaktoren die Gemeinkosten in " &
    "€ ausgewiesen."
        '
        'tsm_EPVONA
        '
        Me.tsm_EPVONA.CheckOnClick = True
        Me.tsm_EPVONA.Name = "tsm_EPVONA"
        Me.tsm_EPVONA.Size = New System.Drawing.Size(384, 22)
        Me.tsm_EPVONA.Text = "Anzeigen EP Alt | Neu bei Änderung"
        Me.tsm_EPVONA.ToolTipText = "Aktiviert: Bei der Änderung einer TL wird im Notizfeld der 'alte' und der 'neue' " &
    "EP angezeigt."
        '
        'tsm_ANZ_LT
        '
        Me.tsm_ANZ_LT.CheckOnClick = True
        Me.tsm_ANZ_LT.Name = "tsm_ANZ_LT"
        Me.tsm_ANZ_LT.Size = New System.Drawing.Size(384, 22)
        Me.tsm_ANZ_LT.Text = "Anzeige LV in eigener Maske"
        Me.tsm_ANZ_LT.ToolTipText = "Aktiviert: Das LV wird  in einer eigenen Maske mit variabler Textgröße dargestell" &
    "t."
        '
        'tsm_KEIHT
        '
        Me.tsm_KEIHT.CheckOnClick = True
        Me.tsm_KEIHT.Name = "tsm_KEIHT"
        Me.tsm_KEIHT.Size = New System.Drawing.Size(384, 22)
        Me.tsm_KEIHT.Text = "Hinweistextpositionen überlesen"
        Me.tsm_KEIHT.ToolTipText = "Aktiviert: In der List- oder Baumstrukturanzeige werden Hinweistextpositionen üb" &
    "erlesen."
        '
        'tsm_UEBHT
        '
        Me.tsm_UEBHT.CheckOnClick = True
        Me.tsm_UEBHT.Name = "tsm_UEBHT"
        Me.tsm_UEBHT.Size = New System.Drawing.Size(384, 22)
        Me.tsm_UEBHT.Text = "Keine Warnung bei Hinweistextpositionen "
        Me.tsm_UEBHT.ToolTipText = "Aktiviert: Der Warnhinweis beim Aufrufen einer Hinweistextposition wird unterbund" &
    "en."
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(381, 6)
        '
        'tsm_KFAKTOR
        '
        Me.tsm_KFAKTOR.CheckOnClick = True
        Me.tsm_KFAKTOR.Name = "tsm_KFAKTOR"
        Me.tsm_KFAKTOR.Size = New System.Drawing.Size(384, 22)
        Me.tsm_KFAKTOR.Text = "Korrekturfaktor in Netto einrechnen"
        Me.tsm_KFAKTOR.ToolTipText = "Aktiviert: Der Korrekturfaktor der Projektzuschläge, z.B. 0,50 bei Geräten, wird " &
    "bei der Anzeige im Kostenansatz verrechnet."
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(381, 6)
        Me.ToolStripSeparator59.Visible = False
        '
        'tsm_EP_FAK
        '
        Me.tsm_EP_FAK.CheckOnClick = True
        Me.tsm_EP_FAK.Name = "tsm_EP_FAK"
        Me.tsm_EP_FAK.Size = New System.Drawing.Size(384, 22)
        Me.tsm_EP_FAK.Text = "Kalkulierten EP immer auch in den EP Faktura übernehmen"
        Me.tsm_EP_FAK.ToolTipText = "Aktiviert: Der kalkulierte EP der Position wird automatisch in den EP Faktura üb" &
    "ertragen."
        '
        'tsm_ME
        '
        Me.tsm_ME.CheckOnClick = True
        Me.tsm_ME.Name = "tsm_ME"
        Me.tsm_ME.Size = New System.Drawing.Size(384, 22)
        Me.tsm_ME.Text = "Mengeneinheit der Position in TL übernehmen"
        Me.tsm_ME.ToolTipText = "Aktiviert: Die Mengeneinheit der Position wird in die Mengeneinheit der TL übernom" &
    "men."
        '
        'tsm_BEZ
        '
        Me.tsm_BEZ.CheckOnClick = True
        Me.tsm_BEZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BEZ_KOS})
        Me.tsm_BEZ.Name = "tsm_BEZ"
        Me.tsm_BEZ.Size = New System.Drawing.Size(384, 22)
        Me.tsm_BEZ.Text = "Bezeichnung des EKT's in TL übernehmen"
        Me.tsm_BEZ.ToolTipText = "Aktiviert: Die Bezeichnung des EKT's wird in die TL übernommen, falls die TL Beze" &
    "ichnung leer ist."
        '
        'tsm_BEZ_KOS
        '
        Me.tsm_BEZ_KOS.CheckOnClick = True
        Me.tsm_BEZ_KOS.Name = "tsm_BEZ_KOS"
        Me.tsm_BEZ_KOS.Size = New System.Drawing.Size(357, 22)
        Me.tsm_BEZ_KOS.Text = "Bei der Übernahme auch den Kostensatz übernehmen"
        Me.tsm_BEZ_KOS.ToolTipText = "Zusätzlich zum Text wird auch der Kostenansatz in den Text übernommen."
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(381, 6)
        '
        'tsm_KAANZ
        '
        Me.tsm_KAANZ.CheckOnClick = True
        Me.tsm_KAANZ.Name = "tsm_KAANZ"
        Me.tsm_KAANZ.Size = New System.Drawing.Size(384, 22)
        Me.tsm_KAANZ.Text = "Kostenartenanzeige aktivieren"
        Me.tsm_KAANZ.ToolTipText = "Aktiviert: Die vorhandenen Kostenarten werden wie z.B. Material angezeigt. "
        Me.tsm_KAANZ.Visible = False
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(381, 6)
        Me.ToolStripSeparator39.Visible = False
        '
        'tsm_FXX
        '
        Me.tsm_FXX.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator74, Me.tscb_FXX_01, Me.tscb_FXX_02, Me.tscb_FXX_03, Me.tscb_FXX_04, Me.tscb_FXX_05, Me.tscb_FXX_06, Me.tscb_FXX_07, Me.tscb_FXX_08, Me.tscb_FXX_09, Me.tscb_FXX_10, Me.ToolStripSeparator77})
        Me.tsm_FXX.Name = "tsm_FXX"
        Me.tsm_FXX.Size = New System.Drawing.Size(384, 22)
        Me.tsm_FXX.Text = "Einstellungen 'Funktionsfavoriten'"
        '
        'ToolStripSeparator74
        '
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(307, 6)
        '
        'tscb_FXX_01
        '
        Me.tscb_FXX_01.DropDownHeight = 200
        Me.tscb_FXX_01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_01.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_01.IntegralHeight = False
        Me.tscb_FXX_01.Name = "tscb_FXX_01"
        Me.tscb_FXX_01.Size = New System.Drawing.Size(250, 21)
        Me.tscb_FXX_01.ToolTipText = "Funktionsfavorit wählen"
        '
        'tscb_FXX_02
        '
        Me.tscb_FXX_02.DropDownHeight = 200
        Me.tscb_FXX_02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_02.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tscb_FXX_02.IntegralHeight = False
        Me.tscb_FXX_02.Name = "tscb_FXX_02"
        Me.tscb_FXX_02.Size = New System.Drawing.Size(250, 21)
        Me.tscb_FXX_02.ToolTipText = "Funktionsfavorit wählen"
        '
        'tscb_FXX_03
        '
        Me.tscb_FXX_03.DropDownHeight = 200
        Me.tscb_FXX_03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_FXX_03.Font = New System.Drawing.Font("Segoe UI", 8.0!)

    End Sub

End Class
