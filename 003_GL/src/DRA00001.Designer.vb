<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRA00001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRA00001))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeAktualisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLoeschenOhneAbfrage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiPAR_DRA00001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSonder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDrucklistenVerschieben = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiZR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVon1Monat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVon3Monat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVonAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.cmnLiteralart = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiVerwaltung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnuAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLLVorlageDa = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiDRA00001BEZEICHNUNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiBenutzerAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssElo = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiElo2Postbox = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssGEABRECHNUNG = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiGEABRECHNUNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAnzeigen = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpAusgabeArt = New System.Windows.Forms.GroupBox()
        Me.radPreviewControl = New System.Windows.Forms.RadioButton()
        Me.radTIFF = New System.Windows.Forms.RadioButton()
        Me.radDrucker = New System.Windows.Forms.RadioButton()
        Me.radXPS = New System.Windows.Forms.RadioButton()
        Me.radXLS = New System.Windows.Forms.RadioButton()
        Me.radPDF = New System.Windows.Forms.RadioButton()
        Me.radVorschau = New System.Windows.Forms.RadioButton()
        Me.lblAnzeigenVon = New System.Windows.Forms.Label()
        Me.udteAnzeigenVon = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.lblAnzeigenBis = New System.Windows.Forms.Label()
        Me.udteAnzeigenBis = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.btnAktualisieren = New System.Windows.Forms.Button()
        Me.tssMehrfachAuswahl = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMehrfachAuswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnLiteralart.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAnzeige.SuspendLayout()
        Me.grpAusgabeArt.SuspendLayout()
        CType(Me.udteAnzeigenVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteAnzeigenBis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(984, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(23, 22)
        '
        'tsbMenu
        '
        Me.tsbMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMenu.Image = CType(resources.GetObject("tsbMenu.Image"), System.Drawing.Image)
        Me.tsbMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMenu.Name = "tsbMenu"
        Me.tsbMenu.Size = New System.Drawing.Size(23, 22)
        Me.tsbMenu.Text = "Menü"
        Me.tsbMenu.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Enabled = False
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'tsslHinweis
        '
        Me.tsslHinweis.AutoSize = False
        Me.tsslHinweis.BackColor = System.Drawing.SystemColors.Control
        Me.tsslHinweis.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslHinweis.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslHinweis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslHinweis.Name = "tsslHinweis"
        Me.tsslHinweis.Size = New System.Drawing.Size(300, 17)
        Me.tsslHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiEinstellungen, Me.tsmiSonder, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(984, 24)
        Me.mnuPGM.TabIndex = 138
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeAktualisieren, Me.tsmiMaskeLoeschen, Me.tsmiMaskeBenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "Maske"
        '
        'tsmiMaskeAktualisieren
        '
        Me.tsmiMaskeAktualisieren.Name = "tsmiMaskeAktualisieren"
        Me.tsmiMaskeAktualisieren.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmiMaskeAktualisieren.Size = New System.Drawing.Size(219, 22)
        Me.tsmiMaskeAktualisieren.Text = "Anzeige aktualisieren"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(219, 22)
        Me.tsmiMaskeLoeschen.Text = "Drucklisten löschen"
        '
        'tsmiMaskeBenden
        '
        Me.tsmiMaskeBenden.Name = "tsmiMaskeBenden"
        Me.tsmiMaskeBenden.Size = New System.Drawing.Size(219, 22)
        Me.tsmiMaskeBenden.Text = "Beenden"
        '
        'tsmiEinstellungen
        '
        Me.tsmiEinstellungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschenOhneAbfrage, Me.ToolStripSeparator4, Me.tsmiPAR_DRA00001})
        Me.tsmiEinstellungen.Name = "tsmiEinstellungen"
        Me.tsmiEinstellungen.Size = New System.Drawing.Size(90, 20)
        Me.tsmiEinstellungen.Text = "Einstellungen"
        '
        'tsmiLoeschenOhneAbfrage
        '
        Me.tsmiLoeschenOhneAbfrage.Name = "tsmiLoeschenOhneAbfrage"
        Me.tsmiLoeschenOhneAbfrage.Size = New System.Drawing.Size(248, 22)
        Me.tsmiLoeschenOhneAbfrage.Text = "Löschen ohne Sicherheitsabfrage"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(245, 6)
        '
        'tsmiPAR_DRA00001
        '
        Me.tsmiPAR_DRA00001.Name = "tsmiPAR_DRA00001"
        Me.tsmiPAR_DRA00001.Size = New System.Drawing.Size(248, 22)
        Me.tsmiPAR_DRA00001.Text = "Programmparameter"
        '
        'tsmiSonder
        '
        Me.tsmiSonder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDrucklistenVerschieben, Me.tssMehrfachAuswahl, Me.tsmiMehrfachAuswahl})
        Me.tsmiSonder.Name = "tsmiSonder"
        Me.tsmiSonder.Size = New System.Drawing.Size(114, 20)
        Me.tsmiSonder.Text = "Sonderfunktionen"
        '
        'tsmiDrucklistenVerschieben
        '
        Me.tsmiDrucklistenVerschieben.Name = "tsmiDrucklistenVerschieben"
        Me.tsmiDrucklistenVerschieben.Size = New System.Drawing.Size(199, 22)
        Me.tsmiDrucklistenVerschieben.Text = "Drucklisten verschieben"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'tsmiZR
        '
        Me.tsmiZR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiVon})
        Me.tsmiZR.Name = "tsmiZR"
        Me.tsmiZR.Size = New System.Drawing.Size(61, 20)
        Me.tsmiZR.Text = "Zeitraum"
        '
        'tsmiVon
        '
        Me.tsmiVon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiVon1Monat, Me.tsmiVon3Monat, Me.tsmiVonAlle})
        Me.tsmiVon.Name = "tsmiVon"
        Me.tsmiVon.Size = New System.Drawing.Size(94, 22)
        Me.tsmiVon.Text = "von"
        '
        'tsmiVon1Monat
        '
        Me.tsmiVon1Monat.Enabled = False
        Me.tsmiVon1Monat.Name = "tsmiVon1Monat"
        Me.tsmiVon1Monat.Size = New System.Drawing.Size(162, 22)
        Me.tsmiVon1Monat.Text = "1 Monat zurück"
        '
        'tsmiVon3Monat
        '
        Me.tsmiVon3Monat.Enabled = False
        Me.tsmiVon3Monat.Name = "tsmiVon3Monat"
        Me.tsmiVon3Monat.Size = New System.Drawing.Size(162, 22)
        Me.tsmiVon3Monat.Text = "3 Monate zurück"
        '
        'tsmiVonAlle
        '
        Me.tsmiVonAlle.Checked = True
        Me.tsmiVonAlle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiVonAlle.Name = "tsmiVonAlle"
        Me.tsmiVonAlle.Size = New System.Drawing.Size(162, 22)
        Me.tsmiVonAlle.Text = "seit Beginn"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(816, 618)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 197
        Me.btnEnde.Text = "Ende"
        '
        'cmnLiteralart
        '
        Me.cmnLiteralart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiVerwaltung})
        Me.cmnLiteralart.Name = "cmnLiteralart"
        Me.cmnLiteralart.Size = New System.Drawing.Size(134, 26)
        '
        'tsmiVerwaltung
        '
        Me.tsmiVerwaltung.Name = "tsmiVerwaltung"
        Me.tsmiVerwaltung.Size = New System.Drawing.Size(133, 22)
        Me.tsmiVerwaltung.Text = "Verwaltung"
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.ContextMenuStrip = Me.cmnuAnzeige
        Me.ugAnzeige.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ugAnzeige.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.ugAnzeige.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Me.ugAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.ugAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugAnzeige.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance5.TextVAlignAsString = "Middle"
        Me.ugAnzeige.DisplayLayout.Override.CellAppearance = Appearance5
        Me.ugAnzeige.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ugAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugAnzeige.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSLayoutVerwalten = True
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 84)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(984, 509)
        Me.ugAnzeige.TabIndex = 198
        '
        'cmnuAnzeige
        '
        Me.cmnuAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLL, Me.tsmiLLVorlageDa, Me.ToolStripSeparator5, Me.tsmiDRA00001BEZEICHNUNG, Me.ToolStripSeparator6, Me.tsmiBenutzerAendern, Me.tssElo, Me.tsmiElo2Postbox, Me.tssGEABRECHNUNG, Me.tsmiGEABRECHNUNG})
        Me.cmnuAnzeige.Name = "cmnuLL"
        Me.cmnuAnzeige.Size = New System.Drawing.Size(352, 160)
        '
        'tsmiLL
        '
        Me.tsmiLL.Name = "tsmiLL"
        Me.tsmiLL.Size = New System.Drawing.Size(351, 22)
        Me.tsmiLL.Text = "List+Label-Designer"
        '
        'tsmiLLVorlageDa
        '
        Me.tsmiLLVorlageDa.Name = "tsmiLLVorlageDa"
        Me.tsmiLLVorlageDa.Size = New System.Drawing.Size(351, 22)
        Me.tsmiLLVorlageDa.Text = "Druckausgabe mit ursprünglicher List+Label-Vorlage"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(348, 6)
        '
        'tsmiDRA00001BEZEICHNUNG
        '
        Me.tsmiDRA00001BEZEICHNUNG.Name = "tsmiDRA00001BEZEICHNUNG"
        Me.tsmiDRA00001BEZEICHNUNG.Size = New System.Drawing.Size(351, 22)
        Me.tsmiDRA00001BEZEICHNUNG.Text = "Bezeichnung ändern"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(348, 6)
        '
        'tsmiBenutzerAendern
        '
        Me.tsmiBenutzerAendern.Name = "tsmiBenutzerAendern"
        Me.tsmiBenutzerAendern.Size = New System.Drawing.Size(351, 22)
        Me.tsmiBenutzerAendern.Text = "Benutzer ändern"
        '
        'tssElo
        '
        Me.tssElo.Name = "tssElo"
        Me.tssElo.Size = New System.Drawing.Size(348, 6)
        '
        'tsmiElo2Postbox
        '
        Me.tsmiElo2Postbox.Name = "tsmiElo2Postbox"
        Me.tsmiElo2Postbox.Size = New System.Drawing.Size(351, 22)
        Me.tsmiElo2Postbox.Text = "PDF in Elo-Postbox ablegen"
        '
        'tssGEABRECHNUNG
        '
        Me.tssGEABRECHNUNG.Name = "tssGEABRECHNUNG"
        Me.tssGEABRECHNUNG.Size = New System.Drawing.Size(348, 6)
        Me.tssGEABRECHNUNG.Visible = False
        '
        'tsmiGEABRECHNUNG
        '
        Me.tsmiGEABRECHNUNG.Name = "tsmiGEABRECHNUNG"
        Me.tsmiGEABRECHNUNG.Size = New System.Drawing.Size(351, 22)
        Me.tsmiGEABRECHNUNG.Text = "Einzeldateien erzeugen"
        Me.tsmiGEABRECHNUNG.Visible = False
        '
        'btnAnzeigen
        '
        Me.btnAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnzeigen.Location = New System.Drawing.Point(897, 618)
        Me.btnAnzeigen.Name = "btnAnzeigen"
        Me.btnAnzeigen.Size = New System.Drawing.Size(75, 24)
        Me.btnAnzeigen.TabIndex = 199
        Me.btnAnzeigen.Text = "Anzeigen"
        '
        'grpAusgabeArt
        '
        Me.grpAusgabeArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpAusgabeArt.Controls.Add(Me.radPreviewControl)
        Me.grpAusgabeArt.Controls.Add(Me.radTIFF)
        Me.grpAusgabeArt.Controls.Add(Me.radDrucker)
        Me.grpAusgabeArt.Controls.Add(Me.radXPS)
        Me.grpAusgabeArt.Controls.Add(Me.radXLS)
        Me.grpAusgabeArt.Controls.Add(Me.radPDF)
        Me.grpAusgabeArt.Controls.Add(Me.radVorschau)
        Me.grpAusgabeArt.Location = New System.Drawing.Point(12, 599)
        Me.grpAusgabeArt.Name = "grpAusgabeArt"
        Me.grpAusgabeArt.Size = New System.Drawing.Size(709, 43)
        Me.grpAusgabeArt.TabIndex = 201
        Me.grpAusgabeArt.TabStop = False
        Me.grpAusgabeArt.Text = "Ausgabe"
        '
        'radPreviewControl
        '
        Me.radPreviewControl.AutoSize = True
        Me.radPreviewControl.Location = New System.Drawing.Point(451, 19)
        Me.radPreviewControl.Name = "radPreviewControl"
        Me.radPreviewControl.Size = New System.Drawing.Size(165, 17)
        Me.radPreviewControl.TabIndex = 6
        Me.radPreviewControl.Text = "Interne Vorschau (Testphase)"
        Me.radPreviewControl.UseVisualStyleBackColor = True
        '
        'radTIFF
        '
        Me.radTIFF.AutoSize = True
        Me.radTIFF.Location = New System.Drawing.Point(373, 19)
        Me.radTIFF.Name = "radTIFF"
        Me.radTIFF.Size = New System.Drawing.Size(47, 17)
        Me.radTIFF.TabIndex = 5
        Me.radTIFF.Text = "TIFF"
        Me.radTIFF.UseVisualStyleBackColor = True
        '
        'radDrucker
        '
        Me.radDrucker.AutoSize = True
        Me.radDrucker.Location = New System.Drawing.Point(150, 19)
        Me.radDrucker.Name = "radDrucker"
        Me.radDrucker.Size = New System.Drawing.Size(63, 17)
        Me.radDrucker.TabIndex = 4
        Me.radDrucker.Text = "Drucker"
        Me.radDrucker.UseVisualStyleBackColor = True
        '
        'radXPS
        '
        Me.radXPS.AutoSize = True
        Me.radXPS.Location = New System.Drawing.Point(219, 20)
        Me.radXPS.Name = "radXPS"
        Me.radXPS.Size = New System.Drawing.Size(46, 17)
        Me.radXPS.TabIndex = 3
        Me.radXPS.Text = "XPS"
        Me.radXPS.UseVisualStyleBackColor = True
        '
        'radXLS
        '
        Me.radXLS.AutoSize = True
        Me.radXLS.Location = New System.Drawing.Point(271, 20)
        Me.radXLS.Name = "radXLS"
        Me.radXLS.Size = New System.Drawing.Size(96, 17)
        Me.radXLS.TabIndex = 2
        Me.radXLS.Text = "Excel-Ausgabe"
        Me.radXLS.UseVisualStyleBackColor = True
        '
        'radPDF
        '
        Me.radPDF.AutoSize = True
        Me.radPDF.Location = New System.Drawing.Point(98, 20)
        Me.radPDF.Name = "radPDF"
        Me.radPDF.Size = New System.Drawing.Size(46, 17)
        Me.radPDF.TabIndex = 1
        Me.radPDF.Text = "PDF"
        Me.radPDF.UseVisualStyleBackColor = True
        '
        'radVorschau
        '
        Me.radVorschau.AutoSize = True
        Me.radVorschau.Checked = True
        Me.radVorschau.Location = New System.Drawing.Point(22, 20)
        Me.radVorschau.Name = "radVorschau"
        Me.radVorschau.Size = New System.Drawing.Size(70, 17)
        Me.radVorschau.TabIndex = 0
        Me.radVorschau.TabStop = True
        Me.radVorschau.Text = "Vorschau"
        Me.radVorschau.UseVisualStyleBackColor = True
        '
        'lblAnzeigenVon
        '
        Me.lblAnzeigenVon.AutoSize = True
        Me.lblAnzeigenVon.Location = New System.Drawing.Point(12, 56)
        Me.lblAnzeigenVon.Name = "lblAnzeigenVon"
        Me.lblAnzeigenVon.Size = New System.Drawing.Size(71, 13)
        Me.lblAnzeigenVon.TabIndex = 202
        Me.lblAnzeigenVon.Text = "anzeigen von"
        '
        'udteAnzeigenVon
        '
        Me.udteAnzeigenVon.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteAnzeigenVon.FormatString = "dd.MM.yyyy"
        Me.udteAnzeigenVon.iBSAutoSelect = True
        Me.udteAnzeigenVon.iBSFNr = 0
        Me.udteAnzeigenVon.iBSMerkmal01 = Nothing
        Me.udteAnzeigenVon.iBSMerkmal02 = Nothing
        Me.udteAnzeigenVon.iBSPruefStatus = Nothing
        Me.udteAnzeigenVon.iBSSMOD_ok = False
        Me.udteAnzeigenVon.Location = New System.Drawing.Point(89, 52)
        Me.udteAnzeigenVon.MaskInput = "dd.mm.yyyy"
        Me.udteAnzeigenVon.Name = "udteAnzeigenVon"
        Me.udteAnzeigenVon.Nullable = False
        Me.udteAnzeigenVon.Size = New System.Drawing.Size(97, 21)
        Me.udteAnzeigenVon.TabIndex = 203
        '
        'lblAnzeigenBis
        '
        Me.lblAnzeigenBis.AutoSize = True
        Me.lblAnzeigenBis.Location = New System.Drawing.Point(192, 56)
        Me.lblAnzeigenBis.Name = "lblAnzeigenBis"
        Me.lblAnzeigenBis.Size = New System.Drawing.Size(20, 13)
        Me.lblAnzeigenBis.TabIndex = 204
        Me.lblAnzeigenBis.Text = "bis"
        '
        'udteAnzeigenBis
        '
        Me.udteAnzeigenBis.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteAnzeigenBis.FormatString = "dd.MM.yyyy"
        Me.udteAnzeigenBis.iBSAutoSelect = True
        Me.udteAnzeigenBis.iBSFNr = 0
        Me.udteAnzeigenBis.iBSMerkmal01 = Nothing
        Me.udteAnzeigenBis.iBSMerkmal02 = Nothing
        Me.udteAnzeigenBis.iBSPruefStatus = Nothing
        Me.udteAnzeigenBis.iBSSMOD_ok = False
        Me.udteAnzeigenBis.Location = New System.Drawing.Point(218, 52)
        Me.udteAnzeigenBis.MaskInput = "dd.mm.yyyy"
        Me.udteAnzeigenBis.Name = "udteAnzeigenBis"
        Me.udteAnzeigenBis.Nullable = False
        Me.udteAnzeigenBis.Size = New System.Drawing.Size(97, 21)
        Me.udteAnzeigenBis.TabIndex = 205
        '
        'btnAktualisieren
        '
        Me.btnAktualisieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAktualisieren.Location = New System.Drawing.Point(816, 52)
        Me.btnAktualisieren.Name = "btnAktualisieren"
        Me.btnAktualisieren.Size = New System.Drawing.Size(156, 24)
        Me.btnAktualisieren.TabIndex = 206
        Me.btnAktualisieren.Text = "Anzeige aktualisieren"
        '
        'tssMehrfachAuswahl
        '
        Me.tssMehrfachAuswahl.Name = "tssMehrfachAuswahl"
        Me.tssMehrfachAuswahl.Size = New System.Drawing.Size(196, 6)
        '
        'tsmiMehrfachAuswahl
        '
        Me.tsmiMehrfachAuswahl.Name = "tsmiMehrfachAuswahl"
        Me.tsmiMehrfachAuswahl.Size = New System.Drawing.Size(199, 22)
        Me.tsmiMehrfachAuswahl.Text = "Mehrfachauswahl"
        '
        'DRA00001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(984, 674)
        Me.Controls.Add(Me.btnAktualisieren)
        Me.Controls.Add(Me.udteAnzeigenBis)
        Me.Controls.Add(Me.lblAnzeigenBis)
        Me.Controls.Add(Me.udteAnzeigenVon)
        Me.Controls.Add(Me.lblAnzeigenVon)
        Me.Controls.Add(Me.grpAusgabeArt)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.btnAnzeigen)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "DRA00001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verwaltung Drucklisten"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.btnAnzeigen, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.grpAusgabeArt, 0)
        Me.Controls.SetChildIndex(Me.lblAnzeigenVon, 0)
        Me.Controls.SetChildIndex(Me.udteAnzeigenVon, 0)
        Me.Controls.SetChildIndex(Me.lblAnzeigenBis, 0)
        Me.Controls.SetChildIndex(Me.udteAnzeigenBis, 0)
        Me.Controls.SetChildIndex(Me.btnAktualisieren, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnLiteralart.ResumeLayout(False)
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAnzeige.ResumeLayout(False)
        Me.grpAusgabeArt.ResumeLayout(False)
        Me.grpAusgabeArt.PerformLayout()
        CType(Me.udteAnzeigenVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteAnzeigenBis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslHinweis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents btnEnde As New System.Windows.Forms.Button
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmnLiteralart As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiVerwaltung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnAnzeigen As New System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents tsmiZR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVon1Monat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVon3Monat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVonAlle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpAusgabeArt As System.Windows.Forms.GroupBox
    Friend WithEvents radPDF As New System.Windows.Forms.RadioButton
    Friend WithEvents radVorschau As New System.Windows.Forms.RadioButton
    Friend WithEvents cmnuAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeAktualisieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEinstellungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radXLS As System.Windows.Forms.RadioButton
    Friend WithEvents tsmiLoeschenOhneAbfrage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAnzeigenVon As System.Windows.Forms.Label
    Friend WithEvents udteAnzeigenVon As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents lblAnzeigenBis As System.Windows.Forms.Label
    Friend WithEvents udteAnzeigenBis As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents btnAktualisieren As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiPAR_DRA00001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radXPS As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiDRA00001BEZEICHNUNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiBenutzerAendern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssElo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiElo2Postbox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLLVorlageDa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSonder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radDrucker As System.Windows.Forms.RadioButton
    Friend WithEvents radTIFF As System.Windows.Forms.RadioButton
    Friend WithEvents radPreviewControl As System.Windows.Forms.RadioButton
    Friend WithEvents tssGEABRECHNUNG As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiGEABRECHNUNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDrucklistenVerschieben As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssMehrfachAuswahl As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiMehrfachAuswahl As System.Windows.Forms.ToolStripMenuItem
End Class
