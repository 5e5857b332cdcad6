Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRK300))
        Me.tsm_KABME310.Size = New System.Drawing.Size(202, 22)
        Me.tsm_KABME310.Text = "310 Mengenermittlung"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_STAMM
        '
        Me.tsm_STAMM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsm_KASFT001, Me.tsm_KASBK008, Me.tsm_KASTX009, Me.ToolStripSeparator5, Me.tsm_KASGW006, Me.tsm_KASKA010, Me.tsm_KASKT015, Me.tsm_KASMA020, Me.ToolStripSeparator18})
        Me.tsm_STAMM.Name = "tsm_STAMM"
        Me.tsm_STAMM.Size = New System.Drawing.Size(202, 22)
        Me.tsm_STAMM.Text = "&Stammdaten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_KASFT001
        '
        Me.tsm_KASFT001.Name = "tsm_KASFT001"
        Me.tsm_KASFT001.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASFT001.Text = "&Firmentabellen"
        Me.tsm_KASFT001.ToolTipText = "Verwaltung der Firmentabellen"
        '
        'tsm_KASBK008
        '
        Me.tsm_KASBK008.Name = "tsm_KASBK008"
        Me.tsm_KASBK008.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASBK008.Text = "&Belegkreise"
        Me.tsm_KASBK008.ToolTipText = "Anlegen, Ändern von Belegkreisen"
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASTX009.Text = "Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASGW006.Text = "&Gruppen [Gewerke, Warengruppen...]"
        Me.tsm_KASGW006.ToolTipText = "Verwaltung der Stammgruppen: Gewerke, Warengruppen, Gerätegruppen, Lohngruppen..."
        '
        'tsm_KASKA010
        '
        Me.tsm_KASKA010.Name = "tsm_KASKA010"
        Me.tsm_KASKA010.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASKA010.Text = "&Kostenarten"
        Me.tsm_KASKA010.ToolTipText = "Verwaltung der Stammkostenarten"
        '
        'tsm_KASKT015
        '
        Me.tsm_KASKT015.Name = "tsm_KASKT015"
        Me.tsm_KASKT015.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASKT015.Text = "Kataloge"
        Me.tsm_KASKT015.ToolTipText = "Verwaltung der Kataloge"
        '
        'tsm_KASMA020
        '
        Me.tsm_KASMA020.Name = "tsm_KASMA020"
        Me.tsm_KASMA020.Size = New System.Drawing.Size(270, 22)
        Me.tsm_KASMA020.Text = "&Material"
        Me.tsm_KASMA020.ToolTipText = "Anlegen, Ändern von Material"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_EIN
        '
        Me.tsm_EIN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator53, Me.tsm_KADFA900, Me.tsm_KADGL920, Me.tsm_KADPP995, Me.ToolStripSeparator16, Me.tsm_GLTRANSLATE, Me.ToolStripSeparator88, Me.tsm_GLBENUTZER, Me.ToolStripSeparator89, Me.tsm_GLFIRMA, Me.ToolStripSeparator52, Me.tsm_FISteuerschluessel, Me.tsm_FIZahlungsbed, Me.tsm_FIBanken, Me.ToolStripSeparator54})
        Me.tsm_EIN.Name = "tsm_EIN"
        Me.tsm_EIN.Size = New System.Drawing.Size(202, 22)
        Me.tsm_EIN.Text = "&Einstellungen"
        Me.tsm_EIN.ToolTipText = "Globale und Benutzereinstellungen"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_KADFA900
        '
        Me.tsm_KADFA900.Name = "tsm_KADFA900"
        Me.tsm_KADFA900.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KADFA900.Text = "Benutzereinstellungen"
        '
        'tsm_KADGL920
        '
        Me.tsm_KADGL920.Name = "tsm_KADGL920"
        Me.tsm_KADGL920.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KADGL920.Text = "Globaleinstellungen"
        Me.tsm_KADGL920.ToolTipText = "Globale Einstellungen wie Bauakte..."
        '
        'tsm_KADPP995
        '
        Me.tsm_KADPP995.Name = "tsm_KADPP995"
        Me.tsm_KADPP995.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KADPP995.Text = "995 Prüfprogramme"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_GLTRANSLATE
        '
        Me.tsm_GLTRANSLATE.Name = "tsm_GLTRANSLATE"
        Me.tsm_GLTRANSLATE.Size = New System.Drawing.Size(194, 22)
        Me.tsm_GLTRANSLATE.Text = "Spracheinstellungen"
        Me.tsm_GLTRANSLATE.ToolTipText = "Verwaltung eigener oder französicher Maskentexte [Nur Administratoren!]"
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_GLBENUTZER
        '
        Me.tsm_GLBENUTZER.Name = "tsm_GLBENUTZER"
        Me.tsm_GLBENUTZER.Size = New System.Drawing.Size(194, 22)
        Me.tsm_GLBENUTZER.Text = "Administration"
        '
        'ToolStripSeparator89
        '
        Me.ToolStripSeparator89.Name = "ToolStripSeparator89"
        Me.ToolStripSeparator89.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_GLFIRMA
        '
        Me.tsm_GLFIRMA.Name = "tsm_GLFIRMA"
        Me.tsm_GLFIRMA.Size = New System.Drawing.Size(194, 22)
        Me.tsm_GLFIRMA.Text = "Firmen"
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_FISteuerschluessel
        '
        Me.tsm_FISteuerschluessel.Name = "tsm_FISteuerschluessel"
        Me.tsm_FISteuerschluessel.Size = New System.Drawing.Size(194, 22)
        Me.tsm_FISteuerschluessel.Text = "Umsatzsteuerschlüssel"
        '
        'tsm_FIZahlungsbed
        '
        Me.tsm_FIZahlungsbed.Name = "tsm_FIZahlungsbed"
        Me.tsm_FIZahlungsbed.Size = New System.Drawing.Size(194, 22)
        Me.tsm_FIZahlungsbed.Text = "Zahlungsbedingungen"
        '
        'tsm_FIBanken
        '
        Me.tsm_FIBanken.Name = "tsm_FIBanken"
        Me.tsm_FIBanken.Size = New System.Drawing.Size(194, 22)
        Me.tsm_FIBanken.Text = "Banken"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(199, 6)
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
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator64, Me.tsm_F, Me.tsm_N, Me.tsm_X, Me.ToolStripSeparator41, Me.tsm_ANZ_ALLES, Me.tsm_ANZ_OP, Me.tsm_ANZ_UM, Me.tsm_ANZ_STORNO, Me.tsm_ANZ_MOKZ, Me.tsm_ANZ_ZEIN, Me.ToolStripSeparator4, Me.tsm_KAL380, Me.tsm_BAUAKTE, Me.tsm_BERICHT, Me.ToolStripSeparator13, Me.tsm_KABBU300, Me.tsm_ZEIN, Me.ToolStripSeparator12, Me.tsm_STANDARD, Me.tsm_AKTBKR, Me.ToolStripSeparator6, Me.tsm_NAV, Me.tsm_TEXT, Me.tsm_RTF, Me.ToolStripSeparator7, Me.tsm_EXCEL, Me.ToolStripSeparator33, Me.tsm_REBUCH, Me.tsm_EINZEL, Me.ToolStripSeparator30, Me.tsm_EXPORT, Me.tsm_IMPORT, Me.tsm_MAIL, Me.ToolStripSeparator8, Me.tsm_QUICKY, Me.tsm_NORM, Me.tsm_Zahlung, Me.ToolStripSeparator29})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator64
        '
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(298, 22)
        Me.tsm_F.Text = "&Finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'tsm_N
        '
        Me.tsm_N.Name = "tsm_N"
        Me.tsm_N.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_N.Size = New System.Drawing.Size(298, 22)
        Me.tsm_N.Text = "&Navigieren"
        Me.tsm_N.ToolTipText = "Im Datengrid navigieren"
        '
        'tsm_X
        '
        Me.tsm_X.Name = "tsm_X"
        Me.tsm_X.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_X.Size = New System.Drawing.Size(298, 22)
        Me.tsm_X.Text = "&Nummer X..."
        Me.tsm_X.ToolTipText = "Eine Nummer eingeben"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_ANZ_ALLES
        '
        Me.tsm_ANZ_ALLES.Name = "tsm_ANZ_ALLES"
        Me.tsm_ANZ_ALLES.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_ANZ_ALLES.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_ALLES.Text = "&Alle Rechnungen anzeigen"
        Me.tsm_ANZ_ALLES.ToolTipText = "Alle Rechnungen des aktuellen Belegkreises anzeigen."
        '
        'tsm_ANZ_OP
        '
        Me.tsm_ANZ_OP.Name = "tsm_ANZ_OP"
        Me.tsm_ANZ_OP.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_ANZ_OP.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_OP.Text = "Alle &Offenen Posten anzeigen"
        Me.tsm_ANZ_OP.ToolTipText = "Alle offenen Rechnungen aller Belegkreise werden anzeigen."
        '
        'tsm_ANZ_UM
        '
        Me.tsm_ANZ_UM.Name = "tsm_ANZ_UM"
        Me.tsm_ANZ_UM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_ANZ_UM.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_UM.Text = "Alle &Umsätze anzeigen"
        Me.tsm_ANZ_UM.ToolTipText = "Alle Umsätze des aktuellen  Belegkreises anzeigen."
        '
        'tsm_ANZ_STORNO
        '
        Me.tsm_ANZ_STORNO.Name = "tsm_ANZ_STORNO"
        Me.tsm_ANZ_STORNO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_ANZ_STORNO.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_STORNO.Text = "Alle &Stornorechnungen anzeigen"
        Me.tsm_ANZ_STORNO.ToolTipText = "Alle Stornorechnungen des aktuellen  Belegkreises anzeigen."
        '
        'tsm_ANZ_MOKZ
        '
        Me.tsm_ANZ_MOKZ.Name = "tsm_ANZ_MOKZ"
        Me.tsm_ANZ_MOKZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_ANZ_MOKZ.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_MOKZ.Text = "Alle &Monatsrechnungen anzeigen"
        Me.tsm_ANZ_MOKZ.ToolTipText = "Alle Monatsrechnungen anzeigen."
        '
        'tsm_ANZ_ZEIN
        '
        Me.tsm_ANZ_ZEIN.Name = "tsm_ANZ_ZEIN"
        Me.tsm_ANZ_ZEIN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_ANZ_ZEIN.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ANZ_ZEIN.Text = "Markierte Rechnungen kopieren"
        Me.tsm_ANZ_ZEIN.ToolTipText = "Alle markierten Rechnungen werden kopiert"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_KAL380
        '
        Me.tsm_KAL380.Name = "tsm_KAL380"
        Me.tsm_KAL380.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsm_KAL380.Size = New System.Drawing.Size(298, 22)
        Me.tsm_KAL380.Text = "&Drucken"
        '
        'tsm_BAUAKTE
        '
        Me.tsm_BAUAKTE.Name = "tsm_BAUAKTE"
        Me.tsm_BAUAKTE.Size = New System.Drawing.Size(298, 22)
        Me.tsm_BAUAKTE.Text = "&Bauakte"
        '
        'tsm_BERICHT
        '
        Me.tsm_BERICHT.Name = "tsm_BERICHT"
        Me.tsm_BERICHT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BERICHT.Size = New System.Drawing.Size(298, 22)
        Me.tsm_BERICHT.Text = "&Berichtsdatenerfassung"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_KABBU300
        '
        Me.tsm_KABBU300.Name = "tsm_KABBU300"
        Me.tsm_KABBU300.Size = New System.Drawing.Size(298, 22)
        Me.tsm_KABBU300.Text = "Rechnungen b&uchen"
        '
        'tsm_ZEIN
        '
        Me.tsm_ZEIN.Name = "tsm_ZEIN"
        Me.tsm_ZEIN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_ZEIN.Size = New System.Drawing.Size(298, 22)
        Me.tsm_ZEIN.Text = "&Zahlungseingänge erfassen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_STANDARD
        '
        Me.tsm_STANDARD.Name = "tsm_STANDARD"
        Me.tsm_STANDARD.Size = New System.Drawing.Size(298, 22)
        Me.tsm_STANDARD.Text = "Belegkreis-->Standardbelegkreis"
        Me.tsm_STANDARD.ToolTipText = "Der aktuell angezeigte Belegkreis wird in den Standardbelegkreis übernommen [Wird"& _ 
    " benötigt zum Kopieren in eine neue Rechnung!]"
        '
        'tsm_AKTBKR
        '
        Me.tsm_AKTBKR.CheckOnClick = True
        Me.tsm_AKTBKR.Name = "tsm_AKTBKR"
        Me.tsm_AKTBKR.Size = New System.Drawing.Size(298, 22)
        Me.tsm_AKTBKR.Text = "Aktueller Belegkreis=Standardbelegkreis"
        Me.tsm_AKTBKR.ToolTipText = "Beim Kopieren in eine neue Rechnung wird immer im aktuell eingestellten Belegkrei"& _ 
    "s kopiert [Muß ggf. beim Jahreswechsel deaktiviert werden!]"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_NAV
        '
        Me.tsm_NAV.Name = "tsm_NAV"
        Me.tsm_NAV.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_NAV.Size = New System.Drawing.Size(298, 22)
        Me.tsm_NAV.Text = "Navigieren in LV/Artikel"
        '
        'tsm_TEXT
        '
        Me.tsm_TEXT.Name = "tsm_TEXT"
        Me.tsm_TEXT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_TEXT.Size = New System.Drawing.Size(298, 22)
        Me.tsm_TEXT.Text = "Text bearbeiten"
        '
        'tsm_RTF
        '
        Me.tsm_RTF.Name = "tsm_RTF"
        Me.tsm_RTF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_RTF.Size = New System.Drawing.Size(298, 22)
        Me.tsm_RTF.Text = "RTF Text bearbeiten"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(298, 22)
        Me.tsm_EXCEL.Text = "Export &Kopfdaten Excel|PDF"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_REBUCH
        '
        Me.tsm_REBUCH.Name = "tsm_REBUCH"
        Me.tsm_REBUCH.Size = New System.Drawing.Size(298, 22)
        Me.tsm_REBUCH.Text = "&Rechnungsausgangsbuch"
        '
        'tsm_EINZEL
        '
        Me.tsm_EINZEL.Name = "tsm_EINZEL"
        Me.tsm_EINZEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EINZEL.Size = New System.Drawing.Size(298, 22)
        Me.tsm_EINZEL.Text = "&Einzelpostennachweis"
        Me.tsm_EINZEL.ToolTipText = "Einzelnachweise aus Berichtsdaten nach Artikel oder Kostenstellen..."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_EXPORT
        '
        Me.tsm_EXPORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator92, Me.tsm_EXPORT_EIN, Me.ToolStripSeparator66, Me.tsm_BKR_EXP, Me.ToolStripSeparator95})
        Me.tsm_EXPORT.Name = "tsm_EXPORT"
        Me.tsm_EXPORT.Size = New System.Drawing.Size(298, 22)
        Me.tsm_EXPORT.Text = "Export Belegkreis"
        Me.tsm_EXPORT.ToolTipText = "Kompletten Belegkreis -oder einzelnen Datensatz archivieren"
        '
        'ToolStripSeparator92
        '
        Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
        Me.ToolStripSeparator92.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EXPORT_EIN
        '
        Me.tsm_EXPORT_EIN.CheckOnClick = True
        Me.tsm_EXPORT_EIN.Name = "tsm_EXPORT_EIN"
        Me.tsm_EXPORT_EIN.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EXPORT_EIN.Text = "Nur angezeigten Datensatz"
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_BKR_EXP
        '
        Me.tsm_BKR_EXP.AcceptsReturn = True
        Me.tsm_BKR_EXP.AcceptsTab = True
        Me.tsm_BKR_EXP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_BKR_EXP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_BKR_EXP.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_BKR_EXP.MaxLength = 255
        Me.tsm_BKR_EXP.Name = "tsm_BKR_EXP"
        Me.tsm_BKR_EXP.Size = New System.Drawing.Size(200, 23)
        Me.tsm_BKR_EXP.ToolTipText = "In dieses Verzeichnis werden die Daten des angezeigten Belegkreises exportiert"
        '
        'ToolStripSeparator95
        '
        Me.ToolStripSeparator95.Name = "ToolStripSeparator95"
        Me.ToolStripSeparator95.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_IMPORT
        '
        Me.tsm_IMPORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_IMPORT_DEL})
        Me.tsm_IMPORT.Name = "tsm_IMPORT"
        Me.tsm_IMPORT.Size = New System.Drawing.Size(298, 22)
        Me.tsm_IMPORT.Text = "Import Belegkreis"
        '
        'tsm_IMPORT_DEL
        '
        Me.tsm_IMPORT_DEL.CheckOnClick = True
        Me.tsm_IMPORT_DEL.Name = "tsm_IMPORT_DEL"
        Me.tsm_IMPORT_DEL.Size = New System.Drawing.Size(246, 22)
        Me.tsm_IMPORT_DEL.Text = "Überschreiben vorhandene Sätze"
        Me.tsm_IMPORT_DEL.ToolTipText = "Aktiviert: Vorhandene Sätze werden komplett überschrieben!"
        '
        'tsm_MAIL
        '
        Me.tsm_MAIL.Name = "tsm_MAIL"
        Me.tsm_MAIL.Size = New System.Drawing.Size(298, 22)
        Me.tsm_MAIL.Text = "E-Mailadressen aktualisieren"
        Me.tsm_MAIL.ToolTipText = "Die E-Mail Adressen der Kundenkonten werden in die Rechnungsdaten übernommen."
        Me.tsm_MAIL.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(298, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(298, 22)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_Zahlung
        '
        Me.tsm_Zahlung.Name = "tsm_Zahlung"
        Me.tsm_Zahlung.Size = New System.Drawing.Size(298, 22)
        Me.tsm_Zahlung.Text = "Zahlungen prüfen"
        Me.tsm_Zahlung.ToolTipText = "Prüfen Zahlungsdaten"
        Me.tsm_Zahlung.Visible = False
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(295, 6)
        '
        'tsm_ANZEIGE
        '
        Me.tsm_ANZEIGE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator63, Me.tsm_ALLES, Me.ToolStripSeparator39, Me.tsm_100, Me.tsm_1000, Me.ToolStripSeparator40})
        Me.tsm_ANZEIGE.Name = "tsm_ANZEIGE"
        Me.tsm_ANZEIGE.Size = New System.Drawing.Size(109, 24)
        Me.tsm_ANZEIGE.Text = "&Anzeigeoptionen"
        Me.tsm_ANZEIGE.ToolTipText = "Otionen für die Anzeige der vorhandenen Rechnungen..."
        '
        'ToolStripSeparator63
        '
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(96, 6)
        '
        'tsm_ALLES
        '
        Me.tsm_ALLES.CheckOnClick = True
        Me.tsm_ALLES.Name = "tsm_ALLES"
        Me.tsm_ALLES.Size = New System.Drawing.Size(99, 22)
        Me.tsm_ALLES.Text = "Alles"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(96, 6)
        '
        'tsm_100
        '
        Me.tsm_100.CheckOnClick = True
        Me.tsm_100.Name = "tsm_100"
        Me.tsm_100.Size = New System.Drawing.Size(99, 22)
        Me.tsm_100.Text = "100"
        Me.tsm_100.ToolTipText = "Es werden die letzten 100 Kopfsätze [Rechnungen, Angebote...] angezeigt"
        '
        'tsm_1000
        '
        Me.tsm_1000.CheckOnClick = True
        Me.tsm_1000.Name = "tsm_1000"
        Me.tsm_1000.Size = New System.Drawing.Size(99, 22)
        Me.tsm_1000.Text = "1000"
        Me.tsm_1000.ToolTipText = "Es werden die letzten 1000 Kopfsätze [Rechnungen, Angebote...] angezeigt"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(96, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator55, Me.tsm_F8F2, Me.ToolStripSeparator45, Me.tsm_BT1X, Me.tsm_BDBEZ, Me.tsm_LEKZ, Me.tsm_TAB, Me.ToolStripSeparator42, Me.tsm_OP_BKR, Me.ToolStripSeparator34, Me.tsm_VPREIS, Me.tsm_PROZ, Me.ToolStripSeparator46, Me.tsm_WIF, Me.ToolStripSeparator19, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SCHRIST, Me.ToolStripSeparator10, Me.tsm_SA, Me.tsm_SW, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator2, Me.tsm_UST_P13, Me.ToolStripSeparator93, Me.tst_KAT, Me.ToolStripSeparator43, Me.tsm_ALF_FNR, Me.ToolStripSeparator56})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_F8F2
        '
        Me.tsm_F8F2.CheckOnClick = True
        Me.tsm_F8F2.Name = "tsm_F8F2"
        Me.tsm_F8F2.Size = New System.Drawing.Size(309, 22)
        Me.tsm_F8F2.Text = "Nach Rechnungsanlage sofort Dateneingabe"
        Me.tsm_F8F2.ToolTipText = "Aktiviert: Nachdem Anlegen/Speichern des Rechnungskopfes wird sofort die Berichts" & _
    "erfassung aktiviert."
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_BT1X
        '
        Me.tsm_BT1X.CheckOnClick = True
        Me.tsm_BT1X.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator70, Me.tsm_BT1X_ANZ, Me.ToolStripSeparator68, Me.tsm_BT1X_01, Me.tsm_BT1X_02, Me.tsm_BT1X_05, Me.tsm_BT1X_10, Me.ToolStripSeparator69})
        Me.tsm_BT1X.Name = "tsm_BT1X"
        Me.tsm_BT1X.Size = New System.Drawing.Size(309, 22)
        Me.tsm_BT1X.Text = "Betrefftext/Bearbeitung einzeilig"
        Me.tsm_BT1X.ToolTipText = "Aktiviert: Die Betrefftexte werden einzeilig definiert [Hintergrund: Zum nächsten " & _
    "Feld kann dann mit der Entertaste gesprungen werden.]"
        '
        'ToolStripSeparator70
        '
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(272, 6)
        '
        'tsm_BT1X_ANZ
        '
        Me.tsm_BT1X_ANZ.CheckOnClick = True
        Me.tsm_BT1X_ANZ.Name = "tsm_BT1X_ANZ"
        Me.tsm_BT1X_ANZ.Size = New System.Drawing.Size(275, 22)
        Me.tsm_BT1X_ANZ.Text = "Bei mehrzeiligen Texten: Info anzeigen"
        Me.tsm_BT1X_ANZ.ToolTipText = "Aktiviert: Bei mehrzeiligen Betrefftexten wird beim Anzeigen die Info eingeblende" & _
    "t."
        '
        'ToolStripSeparator68
        '
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(272, 6)
        '
        'tsm_BT1X_01
        '
        Me.tsm_BT1X_01.CheckOnClick = True
        Me.tsm_BT1X_01.Name = "tsm_BT1X_01"
        Me.tsm_BT1X_01.Size = New System.Drawing.Size(275, 22)
        Me.tsm_BT1X_01.Text = "Höhe = 1 Zeile"
        Me.tsm_BT1X_01.ToolTipText = "Aktiviert: Die Betrefftextzeile ist '1' Zeile hoch."
        '
        'tsm_BT1X_02
        '
        Me.tsm_BT1X_02.CheckOnClick = True
        Me.tsm_BT1X_02.Name = "tsm_BT1X_02"
        Me.tsm_BT1X_02.Size = New System.Drawing.Size(275, 22)
        Me.tsm_BT1X_02.Text = "Höhe = 2 Zeilen"
        Me.tsm_BT1X_02.ToolTipText = "Aktiviert: Die Betrefftextzeile ist '2' Zeilen hoch." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_BT1X_05
        '
        Me.tsm_BT1X_05.CheckOnClick = True
        Me.tsm_BT1X_05.Name = "tsm_BT1X_05"
        Me.tsm_BT1X_05.Size = New System.Drawing.Size(275, 22)
        Me.tsm_BT1X_05.Text = "Höhe = 5 Zeilen"
        Me.tsm_BT1X_05.ToolTipText = "Aktiviert: Die Betrefftextzeile ist '5' Zeilen hoch." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_BT1X_10
        '
        Me.tsm_BT1X_10.CheckOnClick = True
        Me.tsm_BT1X_10.Name = "tsm_BT1X_10"
        Me.tsm_BT1X_10.Size = New System.Drawing.Size(275, 22)
        Me.tsm_BT1X_10.Text = "Höhe = 10 Zeilen"
        Me.tsm_BT1X_10.ToolTipText = "Aktiviert: Die Betrefftextzeile ist '10' Zeilen hoch." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator69
        '
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(272, 6)
        '
        'tsm_BDBEZ
        '
        Me.tsm_BDBEZ.CheckOnClick = True
        Me.tsm_BDBEZ.Name = "tsm_BDBEZ"
        Me.tsm_BDBEZ.Size = New System.Drawing.Size(309, 22)
        Me.tsm_BDBEZ.Text = "Berichtsdaten einzeilig"
        Me.tsm_BDBEZ.ToolTipText = "Aktiviert: Die Berichtsdaten werden einzeilig definiert [Hintergrund: Zum nächste" & _
    "n Feld kann dann mit der Entertaste gesprungen werden.]"
        '
        'tsm_LEKZ
        '
        Me.tsm_LEKZ.CheckOnClick = True
        Me.tsm_LEKZ.Name = "tsm_LEKZ"
        Me.tsm_LEKZ.Size = New System.Drawing.Size(309, 22)
        Me.tsm_LEKZ.Text = "Letztes Berichtskennzeichen vorgeben"
        Me.tsm_LEKZ.ToolTipText = "Aktiviert: Das zuletzt eingegebene Berichtskennzeichen wird in der neuen Zeile wi" & _
    "eder vorgegeben."
        '
        'tsm_TAB
        '
        Me.tsm_TAB.CheckOnClick = True
        Me.tsm_TAB.Name = "tsm_TAB"
        Me.tsm_TAB.Size = New System.Drawing.Size(309, 22)
        Me.tsm_TAB.Text = "TAB Taste = Tabulator"
        Me.tsm_TAB.ToolTipText = "Aktiviert: In Textfeldern kann mit der TAB Taste tabuliert werden [Nächstes Feld="& _
    "Strg+TAB]!"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_OP_BKR
        '
        Me.tsm_OP_BKR.CheckOnClick = True
        Me.tsm_OP_BKR.Name = "tsm_OP_BKR"
        Me.tsm_OP_BKR.Size = New System.Drawing.Size(309, 22)
        Me.tsm_OP_BKR.Text = "OP Liste nur von angezeigtem Belegkreis"
        Me.tsm_OP_BKR.ToolTipText = "Aktiviert: Beim Aufruf der OP Liste wird nur im angezeigten Belegkreis nach offen" & _
    "en Posten gesucht!"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_VPREIS
        '
        Me.tsm_VPREIS.CheckOnClick = True
        Me.tsm_VPREIS.Name = "tsm_VPREIS"
        Me.tsm_VPREIS.Size = New System.Drawing.Size(309, 22)
        Me.tsm_VPREIS.Text = "Verkaufspreis bei Artikeln verwenden"
        Me.tsm_VPREIS.ToolTipText = "Aktiviert: Beim Zugriff auf die Artikel wird der hinterlegte Verkaufspreis (=Eink" & _
    "aufspreis - Rabatt) übernommen."
        '
        'tsm_PROZ
        '
        Me.tsm_PROZ.CheckOnClick = True
        Me.tsm_PROZ.Name = "tsm_PROZ"
        Me.tsm_PROZ.Size = New System.Drawing.Size(309, 22)
        Me.tsm_PROZ.Text = "Prozentsatz bei Positionen berücksichtigen"
        Me.tsm_PROZ.ToolTipText = "Aktiviert: Beim Zugriff auf eine Position wird der dort hinterlegte Prozentsatz [" & _
    "+/-] übernommen."
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_WIF
        '
        Me.tsm_WIF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator113, Me.tsm_WIF_KUN, Me.tsm_WIF_TX1, Me.tsm_WIF_TX8, Me.tsm_WIF_TX3, Me.tsm_WIF_ART, Me.ToolStripSeparator47, Me.tsm_WIF_UNR, Me.tsm_WIF_ZNR, Me.tsm_WIF_P13, Me.tsm_WIF_P14, Me.tsm_WIF_EKO, Me.tsm_WIF_KST, Me.ToolStripSeparator48, Me.tsm_WIF_BBO, Me.tsm_WIF_RNR, Me.ToolStripSeparator114})
        Me.tsm_WIF.Name = "tsm_WIF"
        Me.tsm_WIF.Size = New System.Drawing.Size(309, 22)
        Me.tsm_WIF.Text = "Kennzeichnung wichtiger Felder"
        '
        'ToolStripSeparator113
        '
        Me.ToolStripSeparator113.Name = "ToolStripSeparator113"
        Me.ToolStripSeparator113.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_WIF_KUN
        '
        Me.tsm_WIF_KUN.CheckOnClick = True
        Me.tsm_WIF_KUN.Name = "tsm_WIF_KUN"
        Me.tsm_WIF_KUN.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_KUN.Text = "Kundennummer"
        '
        'tsm_WIF_TX1
        '
        Me.tsm_WIF_TX1.CheckOnClick = True
        Me.tsm_WIF_TX1.Name = "tsm_WIF_TX1"
        Me.tsm_WIF_TX1.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_TX1.Text = "Betrefftext"
        '
        'tsm_WIF_TX8
        '
        Me.tsm_WIF_TX8.CheckOnClick = True
        Me.tsm_WIF_TX8.Name = "tsm_WIF_TX8"
        Me.tsm_WIF_TX8.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_TX8.Text = "Bearbeitung"
        '
        'tsm_WIF_TX3
        '
        Me.tsm_WIF_TX3.CheckOnClick = True
        Me.tsm_WIF_TX3.Name = "tsm_WIF_TX3"
        Me.tsm_WIF_TX3.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_TX3.Text = "Zusatztext"
        '
        'tsm_WIF_ART
        '
        Me.tsm_WIF_ART.CheckOnClick = True
        Me.tsm_WIF_ART.Name = "tsm_WIF_ART"
        Me.tsm_WIF_ART.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_ART.Text = "Rechnungsart"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_WIF_UNR
        '
        Me.tsm_WIF_UNR.CheckOnClick = True
        Me.tsm_WIF_UNR.Name = "tsm_WIF_UNR"
        Me.tsm_WIF_UNR.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_UNR.Text = "Umsatzsteuer"
        '
        'tsm_WIF_ZNR
        '
        Me.tsm_WIF_ZNR.CheckOnClick = True
        Me.tsm_WIF_ZNR.Name = "tsm_WIF_ZNR"
        Me.tsm_WIF_ZNR.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_ZNR.Text = "Zahlungsbedingung"
        '
        'tsm_WIF_P13
        '
        Me.tsm_WIF_P13.CheckOnClick = True
        Me.tsm_WIF_P13.Name = "tsm_WIF_P13"
        Me.tsm_WIF_P13.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_P13.Text = "Paragraph 13"
        '
        'tsm_WIF_P14
        '
        Me.tsm_WIF_P14.CheckOnClick = True
        Me.tsm_WIF_P14.Name = "tsm_WIF_P14"
        Me.tsm_WIF_P14.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_P14.Text = "Paragraph 14"
        '
        'tsm_WIF_EKO
        '
        Me.tsm_WIF_EKO.CheckOnClick = True
        Me.tsm_WIF_EKO.Name = "tsm_WIF_EKO"
        Me.tsm_WIF_EKO.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_EKO.Text = "Erlöskonto"
        '
        'tsm_WIF_KST
        '
        Me.tsm_WIF_KST.CheckOnClick = True
        Me.tsm_WIF_KST.Name = "tsm_WIF_KST"
        Me.tsm_WIF_KST.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_KST.Text = "Kostenstelle"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_WIF_BBO
        '
        Me.tsm_WIF_BBO.CheckOnClick = True
        Me.tsm_WIF_BBO.Name = "tsm_WIF_BBO"
        Me.tsm_WIF_BBO.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_BBO.Text = "Briefbogen"
        '
        'tsm_WIF_RNR
        '
        Me.tsm_WIF_RNR.CheckOnClick = True
        Me.tsm_WIF_RNR.Name = "tsm_WIF_RNR"
        Me.tsm_WIF_RNR.Size = New System.Drawing.Size(239, 22)
        Me.tsm_WIF_RNR.Text = "Alternative Rechnungsnummer"
        '
        'ToolStripSeparator114
        '
        Me.ToolStripSeparator114.Name = "ToolStripSeparator114"
        Me.ToolStripSeparator114.Size = New System.Drawing.Size(236, 6)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator67, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator11, Me.tsm_QUER, Me.ToolStripSeparator71})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(309, 22)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator67
        '
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(191, 22)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator71
        '
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator73, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.ToolStripSeparator72})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(309, 22)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(123, 6)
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
        'ToolStripSeparator72
        '
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(123, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(309, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_SA
        '
        Me.tsm_SA.CheckOnClick = True
        Me.tsm_SA.Name = "tsm_SA"
        Me.tsm_SA.Size = New System.Drawing.Size(309, 22)
        Me.tsm_SA.Text = "Speicheranimation anzeigen"
        Me.tsm_SA.ToolTipText = "Der Speichervorgang wird grafisch dargestellt"
        Me.tsm_SA.Visible = False
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(309, 22)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(309, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_TT.ToolTipText = "Tooltips [das sind die gelben Hilfsfähnchen] temporär ausschalten"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(309, 22)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_UST_P13
        '
        Me.tsm_UST_P13.AcceptsReturn = True
        Me.tsm_UST_P13.AcceptsTab = True
        Me.tsm_UST_P13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_UST_P13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_UST_P13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_UST_P13.MaxLength = 3
        Me.tsm_UST_P13.Name = "tsm_UST_P13"
        Me.tsm_UST_P13.Size = New System.Drawing.Size(50, 23)
        Me.tsm_UST_P13.ToolTipText = "Steuerschlüssel bei §13b"
        '
        'ToolStripSeparator93
        '
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(306, 6)
        '
        'tst_KAT
        '
        Me.tst_KAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_KAT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_KAT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_KAT.ForeColor = System.Drawing.Color.Blue
        Me.tst_KAT.Name = "tst_KAT"
        Me.tst_KAT.Size = New System.Drawing.Size(120, 23)
        Me.tst_KAT.ToolTipText = "Katalognummer für die Texte des Rechnungskopfes [Betreff, Bearbeiter]"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(306, 6)
        '
        'tsm_ALF_FNR
        '
        Me.tsm_ALF_FNR.AcceptsReturn = True
        Me.tsm_ALF_FNR.AcceptsTab = True
        Me.tsm_ALF_FNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_ALF_FNR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_ALF_FNR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_ALF_FNR.MaxLength = 3
        Me.tsm_ALF_FNR.Name = "tsm_ALF_FNR"
        Me.tsm_ALF_FNR.Size = New System.Drawing.Size(50, 23)
        Me.tsm_ALF_FNR.ToolTipText = "Benutzerbezogene Firmennummer der Allgemeinfakturadaten."
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(306, 6)
        '
        'tstASKText
        '
        Me.tstASKText.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator59, Me.tst_P13, Me.tst_P14, Me.tst_PF, Me.ToolStripSeparator17, Me.tst_TEZEI, Me.ToolStripSeparator58})
        Me.tstASKText.Name = "tstASKText"
        Me.tstASKText.Size = New System.Drawing.Size(102, 24)
        Me.tstASKText.Text = "Konstante &Texte"
        Me.tstASKText.ToolTipText = "Konstante Texte für §13 und §14, Sondersteuerungen für Katalogsteuerung für das F" & _
    "eld 'Bearbeitung' sowie Textersetzungssteuerungszeichen"
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(557, 6)
        '
        'tst_P13
        '
        Me.tst_P13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_P13.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_P13.ForeColor = System.Drawing.Color.Blue
        Me.tst_P13.MaxLength = 255
        Me.tst_P13.Name = "tst_P13"
        Me.tst_P13.Size = New System.Drawing.Size(500, 23)
        Me.tst_P13.ToolTipText = "Text für §13:"
        '
        'tst_P14
        '
        Me.tst_P14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_P14.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_P14.ForeColor = System.Drawing.Color.Blue
        Me.tst_P14.MaxLength = 255
        Me.tst_P14.Name = "tst_P14"
        Me.tst_P14.Size = New System.Drawing.Size(500, 23)
        Me.tst_P14.ToolTipText = "Text für §14"
        '
        'tst_PF
        '
        Me.tst_PF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_PF.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_PF.ForeColor = System.Drawing.Color.Blue
        Me.tst_PF.MaxLength = 255
        Me.tst_PF.Name = "tst_PF"
        Me.tst_PF.Size = New System.Drawing.Size(120, 23)
        Me.tst_PF.ToolTipText = "Konstant: Postfach"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(557, 6)
        '
        'tst_TEZEI
        '
        Me.tst_TEZEI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_TEZEI.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tst_TEZEI.ForeColor = System.Drawing.Color.Blue
        Me.tst_TEZEI.Name = "tst_TEZEI"
        Me.tst_TEZEI.Size = New System.Drawing.Size(20, 23)
        Me.tst_TEZEI.ToolTipText = "Textersetzungsbegrenzungsszeichen [Standard = '#']"
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(557, 6)
        '
        'tsm_FW
        '
        Me.tsm_FW.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsm_FW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscb_FIRMA})
        Me.tsm_FW.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FW.Image = Global.BAR.My.Resources.Resources.ref_16
        Me.tsm_FW.Name = "tsm_FW"
        Me.tsm_FW.Size = New System.Drawing.Size(109, 24)
        Me.tsm_FW.Text = "Firmenwechsel"
        '
        'tscb_FIRMA
        '
        Me.tscb_FIRMA.Name = "tscb_FIRMA"
        Me.tscb_FIRMA.Size = New System.Drawing.Size(121, 23)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator60, Me.tst_Typ, Me.tst_Belegkreis, Me.ToolStripSeparator21, Me.tst_Rechnungsnummer, Me.tst_Angebotnummer, Me.tst_Wartesaalnummer, Me.tst_Datum, Me.ToolStripSeparator22, Me.tst_Kundennummer, Me.tst_Betrefftext, Me.tst_Kundenanschrift, Me.tst_Bearbeitung, Me.tst_TEXT_03, Me.ToolStripSeparator23, Me.tst_Rechnungsart, Me.tst_Drucktext, Me.ToolStripSeparator24, Me.tst_Umsatzsteuer_ZB, Me.tst_Erlöskonto, Me.ToolStripSeparator25, Me.tst_Paragraph_13, Me.tst_Paragraph_14, Me.tst_Kz_Monat, Me.tst_Kostenstelle, Me.ToolStripSeparator26, Me.tst_Projekt, Me.tst_Materialkatalog, Me.ToolStripSeparator27, Me.ToolStripSeparator61})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(86, 24)
        Me.tsm_MTEXTE.Text = "Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Typ
        '
        Me.tst_Typ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Typ.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Typ.ForeColor = System.Drawing.Color.Blue
        Me.tst_Typ.MaxLength = 50
        Me.tst_Typ.Name = "tst_Typ"
        Me.tst_Typ.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Belegkreis
        '
        Me.tst_Belegkreis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Belegkreis.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Belegkreis.ForeColor = System.Drawing.Color.Blue
        Me.tst_Belegkreis.MaxLength = 50
        Me.tst_Belegkreis.Name = "tst_Belegkreis"
        Me.tst_Belegkreis.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Rechnungsnummer
        '
        Me.tst_Rechnungsnummer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Rechnungsnummer.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Rechnungsnummer.ForeColor = System.Drawing.Color.Blue
        Me.tst_Rechnungsnummer.MaxLength = 50
        Me.tst_Rechnungsnummer.Name = "tst_Rechnungsnummer"
        Me.tst_Rechnungsnummer.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Angebotnummer
        '
        Me.tst_Angebotnummer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Angebotnummer.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Angebotnummer.ForeColor = System.Drawing.Color.Blue
        Me.tst_Angebotnummer.MaxLength = 50
        Me.tst_Angebotnummer.Name = "tst_Angebotnummer"
        Me.tst_Angebotnummer.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Wartesaalnummer
        '
        Me.tst_Wartesaalnummer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Wartesaalnummer.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Wartesaalnummer.ForeColor = System.Drawing.Color.Blue
        Me.tst_Wartesaalnummer.MaxLength = 50
        Me.tst_Wartesaalnummer.Name = "tst_Wartesaalnummer"
        Me.tst_Wartesaalnummer.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Datum
        '
        Me.tst_Datum.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Datum.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Datum.ForeColor = System.Drawing.Color.Blue
        Me.tst_Datum.MaxLength = 50
        Me.tst_Datum.Name = "tst_Datum"
        Me.tst_Datum.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Kundennummer
        '
        Me.tst_Kundennummer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kundennummer.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kundennummer.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kundennummer.MaxLength = 50
        Me.tst_Kundennummer.Name = "tst_Kundennummer"
        Me.tst_Kundennummer.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Betrefftext
        '
        Me.tst_Betrefftext.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Betrefftext.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Betrefftext.ForeColor = System.Drawing.Color.Blue
        Me.tst_Betrefftext.MaxLength = 50
        Me.tst_Betrefftext.Name = "tst_Betrefftext"
        Me.tst_Betrefftext.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Kundenanschrift
        '
        Me.tst_Kundenanschrift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kundenanschrift.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kundenanschrift.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kundenanschrift.MaxLength = 50
        Me.tst_Kundenanschrift.Name = "tst_Kundenanschrift"
        Me.tst_Kundenanschrift.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Bearbeitung
        '
        Me.tst_Bearbeitung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Bearbeitung.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Bearbeitung.ForeColor = System.Drawing.Color.Blue
        Me.tst_Bearbeitung.MaxLength = 50
        Me.tst_Bearbeitung.Name = "tst_Bearbeitung"
        Me.tst_Bearbeitung.Size = New System.Drawing.Size(200, 21)
        Me.tst_Bearbeitung.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_TEXT_03
        '
        Me.tst_TEXT_03.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_TEXT_03.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_TEXT_03.ForeColor = System.Drawing.Color.Blue
        Me.tst_TEXT_03.MaxLength = 50
        Me.tst_TEXT_03.Name = "tst_TEXT_03"
        Me.tst_TEXT_03.Size = New System.Drawing.Size(200, 21)
        Me.tst_TEXT_03.ToolTipText = "Konstante: Zusatztext"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Rechnungsart
        '
        Me.tst_Rechnungsart.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Rechnungsart.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Rechnungsart.ForeColor = System.Drawing.Color.Blue
        Me.tst_Rechnungsart.MaxLength = 50
        Me.tst_Rechnungsart.Name = "tst_Rechnungsart"
        Me.tst_Rechnungsart.Size = New System.Drawing.Size(200, 21)
        Me.tst_Rechnungsart.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Drucktext
        '
        Me.tst_Drucktext.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Drucktext.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Drucktext.ForeColor = System.Drawing.Color.Blue
        Me.tst_Drucktext.MaxLength = 50
        Me.tst_Drucktext.Name = "tst_Drucktext"
        Me.tst_Drucktext.Size = New System.Drawing.Size(200, 21)
        Me.tst_Drucktext.ToolTipText = "Konstant: Bearbeitung"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Umsatzsteuer_ZB
        '
        Me.tst_Umsatzsteuer_ZB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Umsatzsteuer_ZB.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Umsatzsteuer_ZB.ForeColor = System.Drawing.Color.Blue
        Me.tst_Umsatzsteuer_ZB.MaxLength = 50
        Me.tst_Umsatzsteuer_ZB.Name = "tst_Umsatzsteuer_ZB"
        Me.tst_Umsatzsteuer_ZB.Size = New System.Drawing.Size(200, 21)
        Me.tst_Umsatzsteuer_ZB.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Erlöskonto
        '
        Me.tst_Erlöskonto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Erlöskonto.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Erlöskonto.ForeColor = System.Drawing.Color.Blue
        Me.tst_Erlöskonto.MaxLength = 50
        Me.tst_Erlöskonto.Name = "tst_Erlöskonto"
        Me.tst_Erlöskonto.Size = New System.Drawing.Size(200, 21)
        Me.tst_Erlöskonto.ToolTipText = "Konstant: Bearbeitung"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Paragraph_13
        '
        Me.tst_Paragraph_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Paragraph_13.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Paragraph_13.ForeColor = System.Drawing.Color.Blue
        Me.tst_Paragraph_13.MaxLength = 50
        Me.tst_Paragraph_13.Name = "tst_Paragraph_13"
        Me.tst_Paragraph_13.Size = New System.Drawing.Size(200, 21)
        Me.tst_Paragraph_13.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Paragraph_14
        '
        Me.tst_Paragraph_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Paragraph_14.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Paragraph_14.ForeColor = System.Drawing.Color.Blue
        Me.tst_Paragraph_14.MaxLength = 50
        Me.tst_Paragraph_14.Name = "tst_Paragraph_14"
        Me.tst_Paragraph_14.Size = New System.Drawing.Size(200, 21)
        Me.tst_Paragraph_14.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Kz_Monat
        '
        Me.tst_Kz_Monat.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kz_Monat.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kz_Monat.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kz_Monat.MaxLength = 50
        Me.tst_Kz_Monat.Name = "tst_Kz_Monat"
        Me.tst_Kz_Monat.Size = New System.Drawing.Size(200, 21)
        Me.tst_Kz_Monat.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Kostenstelle
        '
        Me.tst_Kostenstelle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kostenstelle.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kostenstelle.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kostenstelle.MaxLength = 50
        Me.tst_Kostenstelle.Name = "tst_Kostenstelle"
        Me.tst_Kostenstelle.Size = New System.Drawing.Size(200, 21)
        Me.tst_Kostenstelle.ToolTipText = "Konstant: Bearbeitung"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Projekt
        '
        Me.tst_Projekt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Projekt.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Projekt.ForeColor = System.Drawing.Color.Blue
        Me.tst_Projekt.MaxLength = 50
        Me.tst_Projekt.Name = "tst_Projekt"
        Me.tst_Projekt.Size = New System.Drawing.Size(200, 21)
        Me.tst_Projekt.ToolTipText = "Konstant: Bearbeitung"
        '
        'tst_Materialkatalog
        '
        Me.tst_Materialkatalog.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Materialkatalog.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Materialkatalog.ForeColor = System.Drawing.Color.Blue
        Me.tst_Materialkatalog.MaxLength = 50
        Me.tst_Materialkatalog.Name = "tst_Materialkatalog"
        Me.tst_Materialkatalog.Size = New System.Drawing.Size(200, 21)
        Me.tst_Materialkatalog.ToolTipText = "Konstant: Bearbeitung"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(257, 6)
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator62, Me.tsm_INFO, Me.tsm_BIS, Me.ToolStripSeparator15, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripSeparator9, Me.tsm_FAVI, Me.ToolStripSeparator31, Me.tsm_Explorer, Me.tsm_FileZilla, Me.tsm_UltraEdit, Me.tsm_SQL, Me.tsm_DOS, Me.tsm_PicPick, Me.ToolStripSeparator44, Me.tsm_FastMaster, Me.tsm_FastClient, Me.ToolStripSeparator57})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(24, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator62
        '
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(280, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = Global.BAR.My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(377, 22)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Valnolio.Text = "Systemhaus Musterstadt · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Miberen.Text = "M. Muster · 01234 567891 · support@entwickler.example"
        '
    End Sub
End Class
