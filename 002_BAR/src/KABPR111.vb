Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'ToolStripSeparator123
        '
        Me.ToolStripSeparator123.Name = "ToolStripSeparator123"
        Me.ToolStripSeparator123.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator178, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.ToolStripSeparator179})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(356, 22)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'ToolStripSeparator178
        '
        Me.ToolStripSeparator178.Name = "ToolStripSeparator178"
        Me.ToolStripSeparator178.Size = New System.Drawing.Size(123, 6)
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(126, 22)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(126, 22)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(126, 22)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(126, 22)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(126, 22)
        Me.tsm_12.Text = "12 Punkte"
        '
        'ToolStripSeparator179
        '
        Me.ToolStripSeparator179.Name = "ToolStripSeparator179"
        Me.ToolStripSeparator179.Size = New System.Drawing.Size(123, 6)
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_GRID
        '
        Me.tsm_GRID.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator153, Me.tsm_GRID_VAR, Me.tsm_GRID_FIX, Me.ToolStripSeparator154})
        Me.tsm_GRID.Name = "tsm_GRID"
        Me.tsm_GRID.Size = New System.Drawing.Size(356, 22)
        Me.tsm_GRID.Text = "Einstellungen Datenraster"
        '
        'ToolStripSeparator153
        '
        Me.ToolStripSeparator153.Name = "ToolStripSeparator153"
        Me.ToolStripSeparator153.Size = New System.Drawing.Size(112, 6)
        '
        'tsm_GRID_VAR
        '
        Me.tsm_GRID_VAR.CheckOnClick = True
        Me.tsm_GRID_VAR.Name = "tsm_GRID_VAR"
        Me.tsm_GRID_VAR.Size = New System.Drawing.Size(115, 22)
        Me.tsm_GRID_VAR.Text = "Variabel"
        Me.tsm_GRID_VAR.ToolTipText = "Aktiviert: Die Anzeige der 'Listen' wird beim Verschieben der vertikalen Splitter" &
    " entsprechend verkleinert|vergrößert."
        '
        'tsm_GRID_FIX
        '
        Me.tsm_GRID_FIX.CheckOnClick = True
        Me.tsm_GRID_FIX.Name = "tsm_GRID_FIX"
        Me.tsm_GRID_FIX.Size = New System.Drawing.Size(115, 22)
        Me.tsm_GRID_FIX.Text = "Fixieren"
        Me.tsm_GRID_FIX.ToolTipText = "Aktiviert: Die Anzeige der 'Listen' wird beim Verschieben der vertikalen Splitter" &
    " entsprechend verkleinert|vergrößert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator154
        '
        Me.ToolStripSeparator154.Name = "ToolStripSeparator154"
        Me.ToolStripSeparator154.Size = New System.Drawing.Size(112, 6)
        '
        'tsm_DOCK
        '
        Me.tsm_DOCK.CheckOnClick = True
        Me.tsm_DOCK.Name = "tsm_DOCK"
        Me.tsm_DOCK.Size = New System.Drawing.Size(356, 22)
        Me.tsm_DOCK.Text = "Anchor<>Dock"
        Me.tsm_DOCK.ToolTipText = "Aktiviert: Maske wird angedockt. Deaktiviert: Standardeinstellung."
        '
        'ToolStripSeparator204
        '
        Me.ToolStripSeparator204.Name = "ToolStripSeparator204"
        Me.ToolStripSeparator204.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_Programmauswahl
        '
        Me.tsm_Programmauswahl.CheckOnClick = True
        Me.tsm_Programmauswahl.Name = "tsm_Programmauswahl"
        Me.tsm_Programmauswahl.Size = New System.Drawing.Size(356, 22)
        Me.tsm_Programmauswahl.Text = "Programmauswahl anzeigen"
        Me.tsm_Programmauswahl.ToolTipText = "Vor jedem Programmaufruf wird der Programmname angezeigt. Bei Problemen beim Star" &
    "ten kann der Vorgabesatz des Benutzers gelöscht werden."
        '
        'tsm_RTF
        '
        Me.tsm_RTF.CheckOnClick = True
        Me.tsm_RTF.Name = "tsm_RTF"
        Me.tsm_RTF.Size = New System.Drawing.Size(356, 22)
        Me.tsm_RTF.Text = "RTF Aktivierung"
        '
        'tsm_SCHRIST1
        '
        Me.tsm_SCHRIST1.CheckOnClick = True
        Me.tsm_SCHRIST1.Name = "tsm_SCHRIST1"
        Me.tsm_SCHRIST1.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SCHRIST1.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST1.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_TT.Text = "Quicktipps anzeigen"
        Me.tsm_TT.ToolTipText = "Quicktipps [das sind diese gelben Hilfsfähnchen (=Tooltips)] temporär ausschalten" &
    ""
        '
        'tsm_MELI
        '
        Me.tsm_MELI.CheckOnClick = True
        Me.tsm_MELI.Name = "tsm_MELI"
        Me.tsm_MELI.Size = New System.Drawing.Size(356, 22)
        Me.tsm_MELI.Text = "Überschrift linksbündig"
        Me.tsm_MELI.ToolTipText = "Aktiviert: In der Maskenkopfzeile wird die Überschrift 'linksbündig' angezeigt."
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(353, 6)
        '
        'tst_NEU
        '
        Me.tst_NEU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_NEU.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_NEU.ForeColor = System.Drawing.Color.Blue
        Me.tst_NEU.MaxLength = 10
        Me.tst_NEU.Name = "tst_NEU"
        Me.tst_NEU.Size = New System.Drawing.Size(200, 26)
        Me.tst_NEU.ToolTipText = "Muster [xxxxx, xx-471...] für automatische Projektnummerermittlung bzw. letzte Pr" &
    "ojektnummer. Erhöht werden immer die rechtesten Nummern."
        '
        'tst_ANI
        '
        Me.tst_ANI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_ANI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_ANI.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_ANI.ForeColor = System.Drawing.Color.Blue
        Me.tst_ANI.MaxLength = 10
        Me.tst_ANI.Name = "tst_ANI"
        Me.tst_ANI.Size = New System.Drawing.Size(100, 26)
        Me.tst_ANI.ToolTipText = "Steuerung für die Zeitverzögerung (Intern)"
        Me.tst_ANI.Visible = False
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_ANZ
        '
        Me.tsm_ANZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator162, Me.tsm_ANZ_LI, Me.tsm_ANZ_GR, Me.ToolStripSeparator7, Me.tsm_ANZ_ST, Me.tsm_ANZ_AG, Me.ToolStripSeparator11, Me.tsm_ANZ_BA, Me.ToolStripSeparator71, Me.tsm_PVANZ_alt, Me.ToolStripSeparator89})
        Me.tsm_ANZ.Name = "tsm_ANZ"
        Me.tsm_ANZ.Size = New System.Drawing.Size(109, 22)
        Me.tsm_ANZ.Text = "&Anzeigeoptionen"
        '
        'ToolStripSeparator162
        '
        Me.ToolStripSeparator162.Name = "ToolStripSeparator162"
        Me.ToolStripSeparator162.Size = New System.Drawing.Size(173, 6)
        '
        'tsm_ANZ_LI
        '
        Me.tsm_ANZ_LI.CheckOnClick = True
        Me.tsm_ANZ_LI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator163, Me.tsm_ANZ_LI_ALL, Me.ToolStripSeparator165, Me.tsm_ANZ_LI_LJA, Me.tsm_ANZ_LI_LHJ, Me.tsm_ANZ_LI_LVJ, Me.ToolStripSeparator166, Me.tsm_ANZ_LI_100, Me.ToolStripSeparator164, Me.tsm_ANZ_LI_FARBE, Me.ToolStripSeparator185, Me.tsm_AUTO, Me.ToolStripSeparator196})
        Me.tsm_ANZ_LI.Name = "tsm_ANZ_LI"
        Me.tsm_ANZ_LI.Size = New System.Drawing.Size(176, 22)
        Me.tsm_ANZ_LI.Text = "Liste"
        Me.tsm_ANZ_LI.ToolTipText = "Liste mit allen Projekten [ggf. unter Berücksichtigung der Projektfilter]"
        '
        'ToolStripSeparator163
        '
        Me.ToolStripSeparator163.Name = "ToolStripSeparator163"
        Me.ToolStripSeparator163.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_ANZ_LI_ALL
        '
        Me.tsm_ANZ_LI_ALL.CheckOnClick = True
        Me.tsm_ANZ_LI_ALL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_ANZ_LI_ALL_SO})
        Me.tsm_ANZ_LI_ALL.Name = "tsm_ANZ_LI_ALL"
        Me.tsm_ANZ_LI_ALL.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_ALL.Text = "Alle"
        Me.tsm_ANZ_LI_ALL.ToolTipText = "Aktiviert: Es werden alle vorhandenen Projekte angezeigt."
        '
        'tsm_ANZ_LI_ALL_SO
        '
        Me.tsm_ANZ_LI_ALL_SO.CheckOnClick = True
        Me.tsm_ANZ_LI_ALL_SO.Name = "tsm_ANZ_LI_ALL_SO"
        Me.tsm_ANZ_LI_ALL_SO.Size = New System.Drawing.Size(190, 22)
        Me.tsm_ANZ_LI_ALL_SO.Text = "Sortierung absteigend"
        Me.tsm_ANZ_LI_ALL_SO.ToolTipText = "Aktiviert: Die Sortierung der Projekte erfolgt  in absteigender Reihenfolge."
        '
        'ToolStripSeparator165
        '
        Me.ToolStripSeparator165.Name = "ToolStripSeparator165"
        Me.ToolStripSeparator165.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_ANZ_LI_LJA
        '
        Me.tsm_ANZ_LI_LJA.CheckOnClick = True
        Me.tsm_ANZ_LI_LJA.Name = "tsm_ANZ_LI_LJA"
        Me.tsm_ANZ_LI_LJA.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_LJA.Text = "Ab"
        Me.tsm_ANZ_LI_LJA.ToolTipText = "Aktiviert: Es werden die Projekte des Letzten Jahres angezeigt."
        '
        'tsm_ANZ_LI_LHJ
        '
        Me.tsm_ANZ_LI_LHJ.CheckOnClick = True
        Me.tsm_ANZ_LI_LHJ.Name = "tsm_ANZ_LI_LHJ"
        Me.tsm_ANZ_LI_LHJ.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_LHJ.Text = "Ab"
        Me.tsm_ANZ_LI_LHJ.ToolTipText = "Aktiviert: Es werden die Projekte des Letzten Halbjahres angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_ANZ_LI_LVJ
        '
        Me.tsm_ANZ_LI_LVJ.CheckOnClick = True
        Me.tsm_ANZ_LI_LVJ.Name = "tsm_ANZ_LI_LVJ"
        Me.tsm_ANZ_LI_LVJ.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_LVJ.Text = "Ab"
        Me.tsm_ANZ_LI_LVJ.ToolTipText = "Aktiviert: Es werden die Projekte des Letzten Vierteljahres angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator166
        '
        Me.ToolStripSeparator166.Name = "ToolStripSeparator166"
        Me.ToolStripSeparator166.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_ANZ_LI_100
        '
        Me.tsm_ANZ_LI_100.CheckOnClick = True
        Me.tsm_ANZ_LI_100.Name = "tsm_ANZ_LI_100"
        Me.tsm_ANZ_LI_100.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_100.Text = "Die letzten 100"
        Me.tsm_ANZ_LI_100.ToolTipText = "Aktiviert: Es werden die letzten '100' Projekte angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator164
        '
        Me.ToolStripSeparator164.Name = "ToolStripSeparator164"
        Me.ToolStripSeparator164.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_ANZ_LI_FARBE
        '
        Me.tsm_ANZ_LI_FARBE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator183, Me.tsm_ANZ_LI_FARBE_BLACK, Me.tsm_ANZ_LI_FARBE_BLUE, Me.tsm_ANZ_LI_FARBE_GRUEN, Me.ToolStripSeparator184})
        Me.tsm_ANZ_LI_FARBE.Name = "tsm_ANZ_LI_FARBE"
        Me.tsm_ANZ_LI_FARBE.Size = New System.Drawing.Size(211, 22)
        Me.tsm_ANZ_LI_FARBE.Text = "Schriftfarbe"
        '
        'ToolStripSeparator183
        '
        Me.ToolStripSeparator183.Name = "ToolStripSeparator183"
        Me.ToolStripSeparator183.Size = New System.Drawing.Size(114, 6)
        '
        'tsm_ANZ_LI_FARBE_BLACK
        '
        Me.tsm_ANZ_LI_FARBE_BLACK.CheckOnClick = True
        Me.tsm_ANZ_LI_FARBE_BLACK.ForeColor = System.Drawing.Color.Black
        Me.tsm_ANZ_LI_FARBE_BLACK.Name = "tsm_ANZ_LI_FARBE_BLACK"
        Me.tsm_ANZ_LI_FARBE_BLACK.Size = New System.Drawing.Size(117, 22)
        Me.tsm_ANZ_LI_FARBE_BLACK.Text = "Schwarz"
        '
        'tsm_ANZ_LI_FARBE_BLUE
        '
        Me.tsm_ANZ_LI_FARBE_BLUE.CheckOnClick = True
        Me.tsm_ANZ_LI_FARBE_BLUE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_ANZ_LI_FARBE_BLUE.Name = "tsm_ANZ_LI_FARBE_BLUE"
        Me.tsm_ANZ_LI_FARBE_BLUE.Size = New System.Drawing.Size(117, 22)
        Me.tsm_ANZ_LI_FARBE_BLUE.Text = "Blau"
        '
        'tsm_ANZ_LI_FARBE_GRUEN
        '
        Me.tsm_ANZ_LI_FARBE_GRUEN.CheckOnClick = True
        Me.tsm_ANZ_LI_FARBE_GRUEN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tsm_ANZ_LI_FARBE_GRUEN.Name = "tsm_ANZ_LI_FARBE_GRUEN"
        Me.tsm_ANZ_LI_FARBE_GRUEN.Size = New System.Drawing.Size(117, 22)
        Me.tsm_ANZ_LI_FARBE_GRUEN.Text = "Grün"
        '
        'ToolStripSeparator184
        '
        Me.ToolStripSeparator184.Name = "ToolStripSeparator184"
        Me.ToolStripSeparator184.Size = New System.Drawing.Size(114, 6)
        '
        'ToolStripSeparator185
        '
        Me.ToolStripSeparator185.Name = "ToolStripSeparator185"
        Me.ToolStripSeparator185.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_AUTO
        '
        Me.tsm_AUTO.CheckOnClick = True
        Me.tsm_AUTO.Name = "tsm_AUTO"
        Me.tsm_AUTO.Size = New System.Drawing.Size(211, 22)
        Me.tsm_AUTO.Text = "Automatisch aktualisieren"
        Me.tsm_AUTO.ToolTipText = "Aktiviert: Die Projektliste wird alle '30' Minuten im Hintergrund aktualisiert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator196
        '
        Me.ToolStripSeparator196.Name = "ToolStripSeparator196"
        Me.ToolStripSeparator196.Size = New System.Drawing.Size(208, 6)
        '
        'tsm_ANZ_GR
        '
        Me.tsm_ANZ_GR.CheckOnClick = True
        Me.tsm_ANZ_GR.Name = "tsm_ANZ_GR"
        Me.tsm_ANZ_GR.Size = New System.Drawing.Size(176, 22)
        Me.tsm_ANZ_GR.Text = "Liste nach Gruppen"
        Me.tsm_ANZ_GR.ToolTipText = "Es werden nur diejenigen Projekte gelistet, deren Gruppe mit der Gruppe in Ihren" &
    " Benutzereinstellungen übereinstimmt."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(173, 6)
        '
        'tsm_ANZ_ST
        '
        Me.tsm_ANZ_ST.CheckOnClick = True
        Me.tsm_ANZ_ST.Name = "tsm_ANZ_ST"
        Me.tsm_ANZ_ST.Size = New System.Drawing.Size(176, 22)
        Me.tsm_ANZ_ST.Text = "Nach Status"
        '
        'tsm_ANZ_AG
        '
        Me.tsm_ANZ_AG.CheckOnClick = True
        Me.tsm_ANZ_AG.Name = "tsm_ANZ_AG"
        Me.tsm_ANZ_AG.Size = New System.Drawing.Size(176, 22)
        Me.tsm_ANZ_AG.Text = "Nach Auftraggeber"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(173, 6)
        '
        'tsm_ANZ_BA
        '
        Me.tsm_ANZ_BA.CheckOnClick = True
        Me.tsm_ANZ_BA.Name = "tsm_ANZ_BA"
        Me.tsm_ANZ_BA.Size = New System.Drawing.Size(176, 22)
        Me.tsm_ANZ_BA.Text = "Bauakte komplett"
        Me.tsm_ANZ_BA.ToolTipText = "Aktiviert: Es werden alle Projektverzeichnisse der Bauakte angezeigt."
        '
        'ToolStripSeparator71
        '
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(173, 6)
        '
        'tsm_PVANZ_alt
        '
        Me.tsm_PVANZ_alt.CheckOnClick = True
        Me.tsm_PVANZ_alt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator170, Me.tsm_ZEIHOE, Me.ToolStripSeparator180})
        Me.tsm_PVANZ_alt.Name = "tsm_PVANZ_alt"
        Me.tsm_PVANZ_alt.Size = New System.Drawing.Size(176, 22)
        Me.tsm_PVANZ_alt.Text = "Favoriten+Projekte"
        Me.tsm_PVANZ_alt.ToolTipText = "Aktiviert: Die Programmfavoriten und die Projektmerker werden nebeneinander ange" &
    "zeigt."
        '
        'ToolStripSeparator170
        '
        Me.ToolStripSeparator170.Name = "ToolStripSeparator170"
        Me.ToolStripSeparator170.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_ZEIHOE
        '
        Me.tsm_ZEIHOE.CheckOnClick = True
        Me.tsm_ZEIHOE.Name = "tsm_ZEIHOE"
        Me.tsm_ZEIHOE.Size = New System.Drawing.Size(194, 22)
        Me.tsm_ZEIHOE.Text = "Zeilenhöhe optimieren"
        Me.tsm_ZEIHOE.ToolTipText = "Aktiviert: Die Zeilenhöhe bei den Programmfavoriten und Projektmerkern wird dahin" &
    "gehend angepaßt, daß alle, ohne Scrollbalken, angezeigt werden."
        '
        'ToolStripSeparator180
        '
        Me.ToolStripSeparator180.Name = "ToolStripSeparator180"
        Me.ToolStripSeparator180.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripSeparator89
        '
        Me.ToolStripSeparator89.Name = "ToolStripSeparator89"
        Me.ToolStripSeparator89.Size = New System.Drawing.Size(173, 6)
        '
        'tsm_I
        '
        Me.tsm_I.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator161, Me.tsm_INFO, Me.tsm_BIS, Me.tsm_AM, Me.ToolStripSeparator31, Me.tsm_FAVI, Me.tsm_FAVI_Master, Me.tsm_Hotline, Me.ToolStripSeparator41, Me.tsm_IExplorer, Me.ToolStripSeparator207, Me.tsm_Explorer, Me.tsm_FTP999, Me.tsm_WinSCP, Me.tsm_FileZilla, Me.tsm_UltraEdit, Me.tsm_SQL, Me.tsm_DOS, Me.tsm_PicPick, Me.tsm_1920_Splitter, Me.tsm_DOTNET, Me.ToolStripSeparator83, Me.tsm_FastMaster, Me.tsm_FastClient, Me.ToolStripSeparator57, Me.tsm_FastMaster_Alt, Me.ToolStripSeparator106, Me.tstb_TMPDIR, Me.tstb_XML, Me.ToolStripSeparator147})
        Me.tsm_I.Name = "tsm_I"
        Me.tsm_I.Size = New System.Drawing.Size(24, 22)
        Me.tsm_I.Text = "&?"
        Me.tsm_I.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator161
        '
        Me.ToolStripSeparator161.Name = "ToolStripSeparator161"
        Me.ToolStripSeparator161.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(297, 26)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        Me.tsm_INFO.Visible = False
        '
        'tsm_BIS
        '
        Me.tsm_BIS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_BIS.Name = "tsm_BIS"
        Me.tsm_BIS.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BIS.Size = New System.Drawing.Size(297, 26)
        Me.tsm_BIS.Text = "BauauftragsInformationsSystem"
        Me.tsm_BIS.ToolTipText = "BauauftragsInformationsSystem"
        '
        'tsm_AM
        '
        Me.tsm_AM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator203, Me.tsm_AM_ALL, Me.ToolStripSeparator202, Me.tsm_AM_KAL, Me.tsm_AM_MAS, Me.tsm_AM_AUS, Me.tsm_AM_ALF, Me.ToolStripSeparator208})
        Me.tsm_AM.Name = "tsm_AM"
        Me.tsm_AM.Size = New System.Drawing.Size(297, 26)
        Me.tsm_AM.Text = "Änderungsmitteilungen"
        Me.tsm_AM.ToolTipText = "Aktuelle Änderungsmitteilungen zu den verschiedenen Programmen."
        Me.tsm_AM.Visible = False
        '
        'ToolStripSeparator203
        '
        Me.ToolStripSeparator203.Name = "ToolStripSeparator203"
        Me.ToolStripSeparator203.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_AM_ALL
        '
        Me.tsm_AM_ALL.Name = "tsm_AM_ALL"
        Me.tsm_AM_ALL.Size = New System.Drawing.Size(174, 22)
        Me.tsm_AM_ALL.Text = "Allgemein"
        '
        'ToolStripSeparator202
        '
        Me.ToolStripSeparator202.Name = "ToolStripSeparator202"
        Me.ToolStripSeparator202.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_AM_KAL
        '
        Me.tsm_AM_KAL.Name = "tsm_AM_KAL"
        Me.tsm_AM_KAL.Size = New System.Drawing.Size(174, 22)
        Me.tsm_AM_KAL.Text = "Kalkulation"
        '
        'tsm_AM_MAS
        '
        Me.tsm_AM_MAS.Name = "tsm_AM_MAS"
        Me.tsm_AM_MAS.Size = New System.Drawing.Size(174, 22)
        Me.tsm_AM_MAS.Text = "Mengenermittlung"
        '
        'tsm_AM_AUS
        '
        Me.tsm_AM_AUS.Name = "tsm_AM_AUS"
        Me.tsm_AM_AUS.Size = New System.Drawing.Size(174, 22)
        Me.tsm_AM_AUS.Text = "Ausschreibung"
        '
        'tsm_AM_ALF
        '
        Me.tsm_AM_ALF.Name = "tsm_AM_ALF"
        Me.tsm_AM_ALF.Size = New System.Drawing.Size(174, 22)
        Me.tsm_AM_ALF.Text = "Allgemeinfaktura"
        '
        'ToolStripSeparator208
        '
        Me.ToolStripSeparator208.Name = "ToolStripSeparator208"
        Me.ToolStripSeparator208.Size = New System.Drawing.Size(171, 6)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = CType(resources.GetObject("tsm_FAVI.Image"), System.Drawing.Image)
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'tsm_FAVI_Master
        '
        Me.tsm_FAVI_Master.Image = CType(resources.GetObject("tsm_FAVI_Master.Image"), System.Drawing.Image)
        Me.tsm_FAVI_Master.Name = "tsm_FAVI_Master"
        Me.tsm_FAVI_Master.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FAVI_Master.Text = "Fernwartung Master"
        Me.tsm_FAVI_Master.Visible = False
        '
        'tsm_Hotline
        '
        Me.tsm_Hotline.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator190, Me.tsm_I_Valnolio, Me.ToolStripSeparator160, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator84, Me.tsm_I_Beck, Me.ToolStripSeparator85, Me.tsm_IBSBAR_EXE, Me.ToolStripSeparator50, Me.tsm_BAR_ALL, Me.tsm_BAR_KAL, Me.tsm_BAR_MAS, Me.tsm_BAR_AUS, Me.tsm_BAR_ALF, Me.ToolStripSeparator137, Me.DD_AKTIV, Me.ToolStripSeparator125, Me.ToolStripSeparator216})
        Me.tsm_Hotline.Image = CType(resources.GetObject("tsm_Hotline.Image"), System.Drawing.Image)
        Me.tsm_Hotline.Name = "tsm_Hotline"
        Me.tsm_Hotline.Size = New System.Drawing.Size(297, 26)
        Me.tsm_Hotline.Text = "Hotline • Download"
        '
        'ToolStripSeparator190
        '
        Me.ToolStripSeparator190.Name = "ToolStripSeparator190"
        Me.ToolStripSeparator190.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(382, 22)
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 01234 56 789 · www.edv-service.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator160
        '
        Me.ToolStripSeparator160.Name = "ToolStripSeparator160"
        Me.ToolStripSeparator160.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(382, 22)
        Me.tsm_I_Miberen.Text = "M. Muster · 01234 567890 · bar@muster.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(382, 22)
        Me.tsm_I_Fenrivia.Text = "A. Beispiel · 01234 56789 · a_beispiel@edv-service.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_I_Beck
        '
        Me.tsm_I_Beck.Image = CType(resources.GetObject("tsm_I_Beck.Image"), System.Drawing.Image)
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.tsm_I_Beck.Size = New System.Drawing.Size(382, 22)
        Me.tsm_I_Beck.Text = "B. Beispiel · 01234 5678 90 · b_beispiel@edv-service.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator85
        '
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_IBSBAR_EXE
        '
        Me.tsm_IBSBAR_EXE.Image = CType(resources.GetObject("tsm_IBSBAR_EXE.Image"), System.Drawing.Image)
        Me.tsm_IBSBAR_EXE.Name = "tsm_IBSBAR_EXE"
        Me.tsm_IBSBAR_EXE.Size = New System.Drawing.Size(382, 22)
        Me.tsm_IBSBAR_EXE.Text = "Download Bauauftragsrechnung [I:\DOTNET\IBSBAR_LL27]"
        Me.tsm_IBSBAR_EXE.ToolTipText = "Update BAR (List & Label 27!)"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_BAR_ALL
        '
        Me.tsm_BAR_ALL.Image = CType(resources.GetObject("tsm_BAR_ALL.Image"), System.Drawing.Image)
        Me.tsm_BAR_ALL.Name = "tsm_BAR_ALL"
        Me.tsm_BAR_ALL.Size = New System.Drawing.Size(382, 22)
        Me.tsm_BAR_ALL.Text = "Download Änderungsmitteilungen 'Allgemein'"
        '
        'tsm_BAR_KAL
        '
        Me.tsm_BAR_KAL.Image = CType(resources.GetObject("tsm_BAR_KAL.Image"), System.Drawing.Image)
        Me.tsm_BAR_KAL.Name = "tsm_BAR_KAL"
        Me.tsm_BAR_KAL.Size = New System.Drawing.Size(382, 22)
        Me.tsm_BAR_KAL.Text = "Download Änderungsmitteilungen 'Kalkulation'"
        '
        'tsm_BAR_MAS
        '
        Me.tsm_BAR_MAS.Image = CType(resources.GetObject("tsm_BAR_MAS.Image"), System.Drawing.Image)
        Me.tsm_BAR_MAS.Name = "tsm_BAR_MAS"
        Me.tsm_BAR_MAS.Size = New System.Drawing.Size(382, 22)
        Me.tsm_BAR_MAS.Text = "Download Änderungsmitteilungen 'Mengenermittlung'"
        '
        'tsm_BAR_AUS
        '
        Me.tsm_BAR_AUS.Image = CType(resources.GetObject("tsm_BAR_AUS.Image"), System.Drawing.Image)
        Me.tsm_BAR_AUS.Name = "tsm_BAR_AUS"
        Me.tsm_BAR_AUS.Size = New System.Drawing.Size(382, 22)
        Me.tsm_BAR_AUS.Text = "Download Änderungsmitteilungen 'Ausschreibung'"
        '
        'tsm_BAR_ALF
        '
        Me.tsm_BAR_ALF.Image = CType(resources.GetObject("tsm_BAR_ALF.Image"), System.Drawing.Image)
        Me.tsm_BAR_ALF.Name = "tsm_BAR_ALF"
        Me.tsm_BAR_ALF.Size = New System.Drawing.Size(382, 22)
        Me.tsm_BAR_ALF.Text = "Download Änderungsmitteilungen 'Allgemeinfaktura'"
        '
        'ToolStripSeparator137
        '
        Me.ToolStripSeparator137.Name = "ToolStripSeparator137"
        Me.ToolStripSeparator137.Size = New System.Drawing.Size(379, 6)
        '
        'DD_AKTIV
        '
        Me.DD_AKTIV.Name = "DD_AKTIV"
        Me.DD_AKTIV.Size = New System.Drawing.Size(300, 23)
        Me.DD_AKTIV.ToolTipText = "Momentan aktive Benutzer der Bauauftragsrechnung. Zum Löschen des Eintrages: Mit " &
    "Links anklicken, dann Rechtsclick!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator125
        '
        Me.ToolStripSeparator125.Name = "ToolStripSeparator125"
        Me.ToolStripSeparator125.Size = New System.Drawing.Size(379, 6)
        Me.ToolStripSeparator125.Visible = False
        '
        'ToolStripSeparator216
        '
        Me.ToolStripSeparator216.Name = "ToolStripSeparator216"
        Me.ToolStripSeparator216.Size = New System.Drawing.Size(379, 6)
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_IExplorer
        '
        Me.tsm_IExplorer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator197, Me.tsm_Alle3, Me.ToolStripSeparator199, Me.tsm_YOUTV, Me.tsm_Starobserver, Me.ToolStripSeparator200, Me.tsm_Google, Me.tsm_Google_Maps, Me.ToolStripSeparator201, Me.tsm_Sparkasse, Me.tsm_Anrufweiterleitung, Me.ToolStripSeparator198, Me.tsm_XRechnung, Me.ToolStripSeparator235})
        Me.tsm_IExplorer.Name = "tsm_IExplorer"
        Me.tsm_IExplorer.Size = New System.Drawing.Size(297, 26)
        Me.tsm_IExplorer.Text = "InternetExplorer"
        Me.tsm_IExplorer.ToolTipText = "Den Internetexplorer aufrufen"
        Me.tsm_IExplorer.Visible = False
        '
        'ToolStripSeparator197
        '
        Me.ToolStripSeparator197.Name = "ToolStripSeparator197"
        Me.ToolStripSeparator197.Size = New System.Drawing.Size(186, 6)
        Me.ToolStripSeparator197.Visible = False
        '
        'tsm_Alle3
        '
        Me.tsm_Alle3.Name = "tsm_Alle3"
        Me.tsm_Alle3.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Alle3.Text = "Alle 3"
        Me.tsm_Alle3.Visible = False
        '
        'ToolStripSeparator199
        '
        Me.ToolStripSeparator199.Name = "ToolStripSeparator199"
        Me.ToolStripSeparator199.Size = New System.Drawing.Size(186, 6)
        '
        'tsm_YOUTV
        '
        Me.tsm_YOUTV.Name = "tsm_YOUTV"
        Me.tsm_YOUTV.Size = New System.Drawing.Size(189, 22)
        Me.tsm_YOUTV.Text = "YOUTV"
        '
        'tsm_Starobserver
        '
        Me.tsm_Starobserver.Name = "tsm_Starobserver"
        Me.tsm_Starobserver.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Starobserver.Text = "Starobserver"
        '
        'ToolStripSeparator200
        '
        Me.ToolStripSeparator200.Name = "ToolStripSeparator200"
        Me.ToolStripSeparator200.Size = New System.Drawing.Size(186, 6)
        '
        'tsm_Google
        '
        Me.tsm_Google.Name = "tsm_Google"
        Me.tsm_Google.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Google.Text = "Google"
        '
        'tsm_Google_Maps
        '
        Me.tsm_Google_Maps.Name = "tsm_Google_Maps"
        Me.tsm_Google_Maps.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Google_Maps.Text = "Google Maps"
        '
        'ToolStripSeparator201
        '
        Me.ToolStripSeparator201.Name = "ToolStripSeparator201"
        Me.ToolStripSeparator201.Size = New System.Drawing.Size(186, 6)
        '
        'tsm_Sparkasse
        '
        Me.tsm_Sparkasse.Name = "tsm_Sparkasse"
        Me.tsm_Sparkasse.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Sparkasse.Text = "Sparkasse"
        '
        'tsm_Anrufweiterleitung
        '
        Me.tsm_Anrufweiterleitung.Name = "tsm_Anrufweiterleitung"
        Me.tsm_Anrufweiterleitung.Size = New System.Drawing.Size(189, 22)
        Me.tsm_Anrufweiterleitung.Text = "Anrufweiterleitung"
        '
        'ToolStripSeparator198
        '
        Me.ToolStripSeparator198.Name = "ToolStripSeparator198"
        Me.ToolStripSeparator198.Size = New System.Drawing.Size(186, 6)
        '
        'tsm_XRechnung
        '
        Me.tsm_XRechnung.Name = "tsm_XRechnung"
        Me.tsm_XRechnung.Size = New System.Drawing.Size(189, 22)
        Me.tsm_XRechnung.Text = "XRechnung validieren"
        '
        'ToolStripSeparator235
        '
        Me.ToolStripSeparator235.Name = "ToolStripSeparator235"
        Me.ToolStripSeparator235.Size = New System.Drawing.Size(186, 6)
        '
        'ToolStripSeparator207
        '
        Me.ToolStripSeparator207.Name = "ToolStripSeparator207"
        Me.ToolStripSeparator207.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_Explorer
        '
        Me.tsm_Explorer.Name = "tsm_Explorer"
        Me.tsm_Explorer.Size = New System.Drawing.Size(297, 26)
        Me.tsm_Explorer.Text = "Explorer"
        Me.tsm_Explorer.ToolTipText = "Den Windowsexplorer aufrufen"
        '
        'tsm_FTP999
        '
        Me.tsm_FTP999.Name = "tsm_FTP999"
        Me.tsm_FTP999.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FTP999.Text = "FTP BAR"
        Me.tsm_FTP999.Visible = False
        '
        'tsm_WinSCP
        '
        Me.tsm_WinSCP.Name = "tsm_WinSCP"
        Me.tsm_WinSCP.Size = New System.Drawing.Size(297, 26)
        Me.tsm_WinSCP.Text = "WinSCP aktivieren"
        '
        'tsm_FileZilla
        '
        Me.tsm_FileZilla.Name = "tsm_FileZilla"
        Me.tsm_FileZilla.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FileZilla.Text = "FileZilla"
        Me.tsm_FileZilla.Visible = False
        '
        'tsm_UltraEdit
        '
        Me.tsm_UltraEdit.Name = "tsm_UltraEdit"
        Me.tsm_UltraEdit.Size = New System.Drawing.Size(297, 26)
        Me.tsm_UltraEdit.Text = "UltraEdit"
        Me.tsm_UltraEdit.Visible = False
        '
        'tsm_SQL
        '
        Me.tsm_SQL.Name = "tsm_SQL"
        Me.tsm_SQL.Size = New System.Drawing.Size(297, 26)
        Me.tsm_SQL.Text = "SQL Developer"
        '
        'tsm_DOS
        '
        Me.tsm_DOS.Name = "tsm_DOS"
        Me.tsm_DOS.Size = New System.Drawing.Size(297, 26)
        Me.tsm_DOS.Text = "MS DOS"
        Me.tsm_DOS.Visible = False
        '
        'tsm_PicPick
        '
        Me.tsm_PicPick.Name = "tsm_PicPick"
        Me.tsm_PicPick.Size = New System.Drawing.Size(297, 26)
        Me.tsm_PicPick.Text = "PicPick"
        Me.tsm_PicPick.Visible = False
        '
        'tsm_1920_Splitter
        '
        Me.tsm_1920_Splitter.Name = "tsm_1920_Splitter"
        Me.tsm_1920_Splitter.Size = New System.Drawing.Size(297, 26)
        Me.tsm_1920_Splitter.Text = "Splitter: 1920 x 1020"
        Me.tsm_1920_Splitter.Visible = False
        '
        'tsm_DOTNET
        '
        Me.tsm_DOTNET.Name = "tsm_DOTNET"
        Me.tsm_DOTNET.Size = New System.Drawing.Size(297, 26)
        Me.tsm_DOTNET.Text = ".NET Versionen auflisten"
        '
        'ToolStripSeparator83
        '
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_FastMaster
        '
        Me.tsm_FastMaster.Name = "tsm_FastMaster"
        Me.tsm_FastMaster.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FastMaster.Text = "FastMaster"
        '
        'tsm_FastClient
        '
        Me.tsm_FastClient.Name = "tsm_FastClient"
        Me.tsm_FastClient.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FastClient.Text = "FastClient"
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_FastMaster_Alt
        '
        Me.tsm_FastMaster_Alt.Name = "tsm_FastMaster_Alt"
        Me.tsm_FastMaster_Alt.Size = New System.Drawing.Size(297, 26)
        Me.tsm_FastMaster_Alt.Text = "FastMaster [Alt]"
        Me.tsm_FastMaster_Alt.Visible = False
        '
        'ToolStripSeparator106
        '
        Me.ToolStripSeparator106.Name = "ToolStripSeparator106"
        Me.ToolStripSeparator106.Size = New System.Drawing.Size(294, 6)
        '
        'tstb_TMPDIR
        '
        Me.tstb_TMPDIR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tstb_TMPDIR.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstb_TMPDIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_TMPDIR.Name = "tstb_TMPDIR"
        Me.tstb_TMPDIR.ReadOnly = True
        Me.tstb_TMPDIR.Size = New System.Drawing.Size(200, 23)
        Me.tstb_TMPDIR.ToolTipText = "Temporärverzeichnis"
        '
        'tstb_XML
        '
        Me.tstb_XML.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tstb_XML.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstb_XML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_XML.Name = "tstb_XML"
        Me.tstb_XML.ReadOnly = True
        Me.tstb_XML.Size = New System.Drawing.Size(200, 23)
        Me.tstb_XML.ToolTipText = "Start XML [Dateipfad=Doppelklick]"
        '
        'ToolStripSeparator147
        '
        Me.ToolStripSeparator147.Name = "ToolStripSeparator147"
        Me.ToolStripSeparator147.Size = New System.Drawing.Size(294, 6)
        '
        'tsm_FW
        '
        Me.tsm_FW.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsm_FW.AutoSize = False
        Me.tsm_FW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscb_FIRMA})
        Me.tsm_FW.Image = CType(resources.GetObject("tsm_FW.Image"), System.Drawing.Image)
        Me.tsm_FW.Name = "tsm_FW"
        Me.tsm_FW.Size = New System.Drawing.Size(200, 22)
        Me.tsm_FW.Text = "Firmenwechsel"
        '
        'tscb_FIRMA
        '
        Me.tscb_FIRMA.Name = "tscb_FIRMA"
        Me.tscb_FIRMA.Size = New System.Drawing.Size(200, 23)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1008, 808)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(100, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.tipFTaste.SetToolTip(Me.F8, "Speichern der eingegebenen Daten")
        Me.F8.UseVisualStyleBackColor = True
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.BackColor = System.Drawing.Color.Gainsboro
        Me.F3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F3.Location = New System.Drawing.Point(188, 808)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(200, 25)
        Me.F3.TabIndex = 294
        Me.F3.Text = "F3: Alle Projekte einlesen"
        Me.tipFTaste.SetToolTip(Me.F3, "Alle Projekte einlesen")
        Me.F3.UseVisualStyleBackColor = False
        '
        'KUBEZ3
        '
        Me.KUBEZ3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KUBEZ3.AutoSize = False
        Me.KUBEZ3.iBSAutoSelect = True
        Me.KUBEZ3.iBSFNr = 0
        Me.KUBEZ3.iBSMerkmal01 = Nothing
        Me.KUBEZ3.iBSMerkmal02 = Nothing
        Me.KUBEZ3.iBSPruefStatus = Nothing
        Me.KUBEZ3.iBSSMOD_ok = False
        Me.KUBEZ3.Location = New System.Drawing.Point(112, 79)
        Me.KUBEZ3.MaxLength = 50
        Me.KUBEZ3.Name = "KUBEZ3"
        Me.KUBEZ3.Size = New System.Drawing.Size(373, 21)
        Me.KUBEZ3.TabIndex = 3
        Me.tipFTaste.SetToolTip(Me.KUBEZ3, "Suchbegriff für den Bauherrn/Auftraggeber")
        Me.KUBEZ3.WordWrap = False
        '
        'IBSuTextEditor1
        '
        Me.IBSuTextEditor1.AutoSize = False
        Me.IBSuTextEditor1.iBSAutoSelect = False
        Me.IBSuTextEditor1.iBSFNr = 0
        Me.IBSuTextEditor1.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor1.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor1.iBSPruefStatus = Nothing
        Me.IBSuTextEditor1.iBSSMOD_ok = False
        Me.IBSuTextEditor1.Location = New System.Drawing.Point(108, 12)
        Me.IBSuTextEditor1.MaxLength = 1
        Me.IBSuTextEditor1.Name = "IBSuTextEditor1"
        Me.IBSuTextEditor1.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor1.TabIndex = 259
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor1, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor1.WordWrap = False
        '
        'IBSuTextEditor2
        '
        Me.IBSuTextEditor2.AutoSize = False
        Me.IBSuTextEditor2.iBSAutoSelect = False
        Me.IBSuTextEditor2.iBSFNr = 0
        Me.IBSuTextEditor2.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor2.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor2.iBSPruefStatus = Nothing
        Me.IBSuTextEditor2.iBSSMOD_ok = False
        Me.IBSuTextEditor2.Location = New System.Drawing.Point(108, 149)
        Me.IBSuTextEditor2.MaxLength = 1
        Me.IBSuTextEditor2.Name = "IBSuTextEditor2"
        Me.IBSuTextEditor2.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor2.TabIndex = 271
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor2, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor2.WordWrap = False
        '
        'IBSuTextEditor3
        '
        Me.IBSuTextEditor3.AutoSize = False
        Me.IBSuTextEditor3.iBSAutoSelect = False
        Me.IBSuTextEditor3.iBSFNr = 0
        Me.IBSuTextEditor3.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor3.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor3.iBSPruefStatus = Nothing
        Me.IBSuTextEditor3.iBSSMOD_ok = False
        Me.IBSuTextEditor3.Location = New System.Drawing.Point(108, 125)
        Me.IBSuTextEditor3.MaxLength = 1
        Me.IBSuTextEditor3.Name = "IBSuTextEditor3"
        Me.IBSuTextEditor3.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor3.TabIndex = 268
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor3, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor3.WordWrap = False
        '
        'IBSuTextEditor4
        '
        Me.IBSuTextEditor4.AutoSize = False
        Me.IBSuTextEditor4.iBSAutoSelect = False
        Me.IBSuTextEditor4.iBSFNr = 0
        Me.IBSuTextEditor4.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor4.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor4.iBSPruefStatus = Nothing
        Me.IBSuTextEditor4.iBSSMOD_ok = False
        Me.IBSuTextEditor4.Location = New System.Drawing.Point(108, 102)
        Me.IBSuTextEditor4.MaxLength = 1
        Me.IBSuTextEditor4.Name = "IBSuTextEditor4"
        Me.IBSuTextEditor4.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor4.TabIndex = 265
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor4, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor4.WordWrap = False
        '
        'IBSuTextEditor5
        '
        Me.IBSuTextEditor5.AutoSize = False
        Me.IBSuTextEditor5.iBSAutoSelect = False
        Me.IBSuTextEditor5.iBSFNr = 0
        Me.IBSuTextEditor5.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor5.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor5.iBSPruefStatus = Nothing
        Me.IBSuTextEditor5.iBSSMOD_ok = False
        Me.IBSuTextEditor5.Location = New System.Drawing.Point(108, 41)
        Me.IBSuTextEditor5.MaxLength = 1
        Me.IBSuTextEditor5.Name = "IBSuTextEditor5"
        Me.IBSuTextEditor5.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor5.TabIndex = 262
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor5, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor5.WordWrap = False
        '
        'IBSuTextEditor6
        '
        Me.IBSuTextEditor6.AutoSize = False
        Me.IBSuTextEditor6.iBSAutoSelect = False
        Me.IBSuTextEditor6.iBSFNr = 0
        Me.IBSuTextEditor6.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor6.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor6.iBSPruefStatus = Nothing
        Me.IBSuTextEditor6.iBSSMOD_ok = False
        Me.IBSuTextEditor6.Location = New System.Drawing.Point(108, 12)
        Me.IBSuTextEditor6.MaxLength = 1
        Me.IBSuTextEditor6.Name = "IBSuTextEditor6"
        Me.IBSuTextEditor6.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor6.TabIndex = 259
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor6, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor6.WordWrap = False
        '
        'IBSuTextEditor7
        '
        Me.IBSuTextEditor7.AutoSize = False
        Me.IBSuTextEditor7.iBSAutoSelect = False
        Me.IBSuTextEditor7.iBSFNr = 0
        Me.IBSuTextEditor7.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor7.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor7.iBSPruefStatus = Nothing
        Me.IBSuTextEditor7.iBSSMOD_ok = False
        Me.IBSuTextEditor7.Location = New System.Drawing.Point(108, 172)
        Me.IBSuTextEditor7.MaxLength = 1
        Me.IBSuTextEditor7.Name = "IBSuTextEditor7"
        Me.IBSuTextEditor7.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor7.TabIndex = 274
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor7, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor7.WordWrap = False
        '
        'IBSuTextEditor8
        '
        Me.IBSuTextEditor8.AutoSize = False
        Me.IBSuTextEditor8.iBSAutoSelect = False
        Me.IBSuTextEditor8.iBSFNr = 0
        Me.IBSuTextEditor8.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor8.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor8.iBSPruefStatus = Nothing
        Me.IBSuTextEditor8.iBSSMOD_ok = False
        Me.IBSuTextEditor8.Location = New System.Drawing.Point(108, 149)
        Me.IBSuTextEditor8.MaxLength = 1
        Me.IBSuTextEditor8.Name = "IBSuTextEditor8"
        Me.IBSuTextEditor8.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor8.TabIndex = 271
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor8, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor8.WordWrap = False
        '
        'IBSuTextEditor9
        '
        Me.IBSuTextEditor9.AutoSize = False
        Me.IBSuTextEditor9.iBSAutoSelect = False
        Me.IBSuTextEditor9.iBSFNr = 0
        Me.IBSuTextEditor9.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor9.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor9.iBSPruefStatus = Nothing
        Me.IBSuTextEditor9.iBSSMOD_ok = False
        Me.IBSuTextEditor9.Location = New System.Drawing.Point(108, 125)
        Me.IBSuTextEditor9.MaxLength = 1
        Me.IBSuTextEditor9.Name = "IBSuTextEditor9"
        Me.IBSuTextEditor9.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor9.TabIndex = 268
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor9, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor9.WordWrap = False
        '
        'IBSuTextEditor10
        '
        Me.IBSuTextEditor10.AutoSize = False
        Me.IBSuTextEditor10.iBSAutoSelect = False
        Me.IBSuTextEditor10.iBSFNr = 0
        Me.IBSuTextEditor10.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor10.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor10.iBSPruefStatus = Nothing
        Me.IBSuTextEditor10.iBSSMOD_ok = False
        Me.IBSuTextEditor10.Location = New System.Drawing.Point(108, 102)
        Me.IBSuTextEditor10.MaxLength = 1
        Me.IBSuTextEditor10.Name = "IBSuTextEditor10"
        Me.IBSuTextEditor10.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor10.TabIndex = 265
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor10, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor10.WordWrap = False
        '
        'IBSuTextEditor11
        '
        Me.IBSuTextEditor11.AutoSize = False
        Me.IBSuTextEditor11.iBSAutoSelect = False
        Me.IBSuTextEditor11.iBSFNr = 0
        Me.IBSuTextEditor11.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor11.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor11.iBSPruefStatus = Nothing
        Me.IBSuTextEditor11.iBSSMOD_ok = False
        Me.IBSuTextEditor11.Location = New System.Drawing.Point(108, 41)
        Me.IBSuTextEditor11.MaxLength = 1
        Me.IBSuTextEditor11.Name = "IBSuTextEditor11"
        Me.IBSuTextEditor11.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor11.TabIndex = 262
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor11, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor11.WordWrap = False
        '
        'IBSuTextEditor12
        '
        Me.IBSuTextEditor12.AutoSize = False
        Me.IBSuTextEditor12.iBSAutoSelect = False
        Me.IBSuTextEditor12.iBSFNr = 0
        Me.IBSuTextEditor12.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor12.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor12.iBSPruefStatus = Nothing
        Me.IBSuTextEditor12.iBSSMOD_ok = False
        Me.IBSuTextEditor12.Location = New System.Drawing.Point(108, 12)
        Me.IBSuTextEditor12.MaxLength = 1
        Me.IBSuTextEditor12.Name = "IBSuTextEditor12"
        Me.IBSuTextEditor12.Size = New System.Drawing.Size(23, 21)
        Me.IBSuTextEditor12.TabIndex = 259
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor12, "Stellenanzahl der Positionsnummer [1...8]")
        Me.IBSuTextEditor12.WordWrap = False
        '
        'B_AKT
        '
        Me.B_AKT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_AKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_AKT.ForeColor = System.Drawing.Color.Maroon
        Me.B_AKT.Location = New System.Drawing.Point(582, 7)
        Me.B_AKT.Name = "B_AKT"
        Me.B_AKT.Size = New System.Drawing.Size(120, 25)
        Me.B_AKT.TabIndex = 293
        Me.tipFTaste.SetToolTip(Me.B_AKT, "Das ist Ihr [momentanes] aktuelles Projekt.")
        '
        'H_BAUAKTE
        '
        Me.H_BAUAKTE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_BAUAKTE.AutoSize = False
        Me.H_BAUAKTE.iBSAutoSelect = False
        Me.H_BAUAKTE.iBSFNr = 0
        Me.H_BAUAKTE.iBSMerkmal01 = Nothing
        Me.H_BAUAKTE.iBSMerkmal02 = Nothing
        Me.H_BAUAKTE.iBSPruefStatus = Nothing
        Me.H_BAUAKTE.iBSSMOD_ok = False
        Me.H_BAUAKTE.Location = New System.Drawing.Point(112, 20)
        Me.H_BAUAKTE.MaxLength = 255
        Me.H_BAUAKTE.Name = "H_BAUAKTE"
        Me.H_BAUAKTE.Size = New System.Drawing.Size(318, 25)
        Me.H_BAUAKTE.TabIndex = 2
        Me.tipFTaste.SetToolTip(Me.H_BAUAKTE, "In dieses Verzeichnis werden die Listen des angezeigten Projektes gespeichert")
        Me.H_BAUAKTE.WordWrap = False
        '
        'F9
        '
        Me.F9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F9.Location = New System.Drawing.Point(1108, 808)
        Me.F9.Name = "F9"
        Me.F9.Size = New System.Drawing.Size(94, 25)
        Me.F9.TabIndex = 297
        Me.F9.Text = "F9: Folge"
        Me.tipFTaste.SetToolTip(Me.F9, "Aufrufen der Programmfavoriten")
        '
        'B_REF
        '
        Me.B_REF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_REF.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_REF.ForeColor = System.Drawing.Color.Maroon
        Me.B_REF.Location = New System.Drawing.Point(702, 7)
        Me.B_REF.Name = "B_REF"
        Me.B_REF.Size = New System.Drawing.Size(120, 25)
        Me.B_REF.TabIndex = 294
        Me.B_REF.Text = "-->Referenz"
        Me.tipFTaste.SetToolTip(Me.B_REF, "Dieses Projekt wird zur Liste der Referenzprojekte hinzugefügt")
        '
        'DD_STATUS
        '
        Me.DD_STATUS.AutoSize = False
        appearance1.BackColor = System.Drawing.SystemColors.Window
        appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STATUS.DisplayLayout.Appearance = appearance1
        Me.DD_STATUS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STATUS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STATUS.DisplayLayout.GroupByBox.Appearance = appearance2
        appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STATUS.DisplayLayout.GroupByBox.BandLabelAppearance = appearance3
        Me.DD_STATUS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        appearance4.BackColor2 = System.Drawing.SystemColors.Control
        appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STATUS.DisplayLayout.GroupByBox.PromptAppearance = appearance4
        Me.DD_STATUS.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STATUS.DisplayLayout.MaxRowScrollRegions = 1
    End Sub

End Class
