<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BIS990
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Aufgabenstellung Bauauftragsrechnung")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wahl des Startmenüs")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Grundsätzliche Einstellungen")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Programmfavoriten")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Projektfavoriten")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Projekte anlegen und verwalten")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Positionen verwalten")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7})
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zur Kalkulation")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stammdaten Kalkulation")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Schnellkalkulation")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kurzkalkulation")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tabellarische Kalkulation")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("EKT Kalkulation")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kalkulation", New System.Windows.Forms.TreeNode() {TreeNode9, TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14})
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zur Mengenermittlung")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stammdaten Mengenermittlung")
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gesamtmengenfaktura")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Teilmengenfaktura")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mengenermittlung")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mengenermittlung", New System.Windows.Forms.TreeNode() {TreeNode16, TreeNode17, TreeNode18, TreeNode19, TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zur Ausschreibung")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stammdaten Ausschreibung")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ausschreibung")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ausschreibung", New System.Windows.Forms.TreeNode() {TreeNode22, TreeNode23, TreeNode24})
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zur Allgemeinfaktura")
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stammdaten Allgemeinfaktura")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeinfaktura")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeinfaktura", New System.Windows.Forms.TreeNode() {TreeNode26, TreeNode27, TreeNode28})
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zu den Stammdaten")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Globaldaten")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stammdaten", New System.Windows.Forms.TreeNode() {TreeNode30, TreeNode31})
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeines zum Datenaustausch")
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Projekte archivieren • rearchivieren")
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Datenimport")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Datenexport")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Datenaustausch", New System.Windows.Forms.TreeNode() {TreeNode33, TreeNode34, TreeNode35, TreeNode36})
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anmeldung vereinfachen")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Neuen Benutzer anlegen [löschen]")
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Zwei Projekte zu einem machen")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Eine neue höchste Stufe erzeugen [löschen]")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Probleme beim Update der Bauauftragsrechnung (Terminalserver)")
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ZUGFeRD")
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("XRechnung")
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", New System.Windows.Forms.TreeNode() {TreeNode38, TreeNode39, TreeNode40, TreeNode41, TreeNode42, TreeNode43, TreeNode44})
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Warum drei Einheitspreise")
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kalkulation", New System.Windows.Forms.TreeNode() {TreeNode46})
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Runden von Rechenansätzen")
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nachlässe in Rechnungen")
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kostenträgersteuerung")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kopieren oder Verschieben innerhalb der Mengenermitlung")
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mengenermittlung", New System.Windows.Forms.TreeNode() {TreeNode48, TreeNode49, TreeNode50, TreeNode51})
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Häufige Fragen [FAQ's]", New System.Windows.Forms.TreeNode() {TreeNode45, TreeNode47, TreeNode52})
        Dim TreeNode54 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemeine Änderungen")
        Dim TreeNode55 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Änderungen in der Kalkulation")
        Dim TreeNode56 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Änderungen in der Mengenermittlung")
        Dim TreeNode57 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Änderungen in der Ausschreibung")
        Dim TreeNode58 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Änderungen in der Allgemeinfaktura")
        Dim TreeNode59 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("KAL350_STD_1619.LST")
        Dim TreeNode60 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Druckvorlagen", New System.Windows.Forms.TreeNode() {TreeNode59})
        Dim TreeNode61 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Änderungsmitteilungen", New System.Windows.Forms.TreeNode() {TreeNode54, TreeNode55, TreeNode56, TreeNode57, TreeNode58, TreeNode60})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BIS990))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.TEXT_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_FTP = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator100 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator101 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_HardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator102 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_FTP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_FTP.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'TEXT_ANZ
        '
        Me.TEXT_ANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEXT_ANZ.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_ANZ.iBSAutoSelect = False
        Me.TEXT_ANZ.iBSFNr = 0
        Me.TEXT_ANZ.iBSMerkmal01 = Nothing
        Me.TEXT_ANZ.iBSMerkmal02 = Nothing
        Me.TEXT_ANZ.iBSPruefStatus = Nothing
        Me.TEXT_ANZ.iBSSMOD_ok = False
        Me.TEXT_ANZ.Location = New System.Drawing.Point(3, 3)
        Me.TEXT_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_ANZ.MaxLength = 32000
        Me.TEXT_ANZ.Multiline = True
        Me.TEXT_ANZ.Name = "TEXT_ANZ"
        Me.TEXT_ANZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TEXT_ANZ.Size = New System.Drawing.Size(1374, 688)
        Me.TEXT_ANZ.TabIndex = 17
        Me.tipFTaste.SetToolTip(Me.TEXT_ANZ, "Standardtext der FTP")
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1068)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_FTP)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1382, 696)
        Me.Panel1.TabIndex = 263
        '
        'GB_FTP
        '
        Me.GB_FTP.Controls.Add(Me.SPLITTER_VER)
        Me.GB_FTP.Controls.Add(Me.TEXT_ANZ)
        Me.GB_FTP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_FTP.iBSHilfe_Einsprung = Nothing
        Me.GB_FTP.iBSMerkmal01 = Nothing
        Me.GB_FTP.iBSMerkmal02 = Nothing
        Me.GB_FTP.Location = New System.Drawing.Point(0, 0)
        Me.GB_FTP.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FTP.Name = "GB_FTP"
        Me.GB_FTP.Size = New System.Drawing.Size(1380, 694)
        Me.GB_FTP.TabIndex = 1
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(3, 3)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.TV)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.RTB)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1374, 688)
        Me.SPLITTER_VER.SplitterDistance = 351
        Me.SPLITTER_VER.TabIndex = 23
        '
        'TV
        '
        Me.TV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV.HotTracking = True
        Me.TV.Location = New System.Drawing.Point(0, 0)
        Me.TV.Name = "TV"
        TreeNode1.Name = "ALG_001"
        TreeNode1.Text = "Aufgabenstellung Bauauftragsrechnung"
        TreeNode1.ToolTipText = "Was ist in der Bauauftragsrechnung enthalten."
        TreeNode2.Name = "ALG_002"
        TreeNode2.Text = "Wahl des Startmenüs"
        TreeNode3.Name = "ALG_003"
        TreeNode3.Text = "Grundsätzliche Einstellungen"
        TreeNode3.ToolTipText = "Benutzerbezogene Einstellungen von Masken und Datengrids [Datenraster].]"
        TreeNode4.Name = "ALG_004"
        TreeNode4.Text = "Programmfavoriten"
        TreeNode4.ToolTipText = "Einstellen von benutzerbezogenen Programmen."
        TreeNode5.Name = "ALG_005"
        TreeNode5.Text = "Projektfavoriten"
        TreeNode5.ToolTipText = "Einstellen von benutzerbezogenen Projekten."
        TreeNode6.Name = "ALG_006"
        TreeNode6.Text = "Projekte anlegen und verwalten"
        TreeNode6.ToolTipText = "Projekte anlegen und verwalten."
        TreeNode7.Name = "ALG_007"
        TreeNode7.Text = "Positionen verwalten"
        TreeNode8.Name = "ALG"
        TreeNode8.Text = "Allgemein"
        TreeNode9.Name = "KAL_001"
        TreeNode9.Text = "Allgemeines zur Kalkulation"
        TreeNode10.Name = "KAL_002"
        TreeNode10.Text = "Stammdaten Kalkulation"
        TreeNode11.Name = "KAL_003"
        TreeNode11.Text = "Schnellkalkulation"
        TreeNode12.Name = "KAL_004"
        TreeNode12.Text = "Kurzkalkulation"
        TreeNode13.Name = "KAL_005"
        TreeNode13.Text = "Tabellarische Kalkulation"
        TreeNode14.Name = "KAL_006"
        TreeNode14.Text = "EKT Kalkulation"
        TreeNode15.Name = "KAL"
        TreeNode15.Text = "Kalkulation"
        TreeNode16.Name = "MAS_001"
        TreeNode16.Text = "Allgemeines zur Mengenermittlung"
        TreeNode17.Name = "MAS_002"
        TreeNode17.Text = "Stammdaten Mengenermittlung"
        TreeNode18.Name = "MAS_003"
        TreeNode18.Text = "Gesamtmengenfaktura"
        TreeNode19.Name = "MAS_004"
        TreeNode19.Text = "Teilmengenfaktura"
        TreeNode20.Name = "MAS_005"
        TreeNode20.Text = "Mengenermittlung"
        TreeNode21.Name = "MAS"
        TreeNode21.Text = "Mengenermittlung"
        TreeNode22.Name = "AUS_001"
        TreeNode22.Text = "Allgemeines zur Ausschreibung"
        TreeNode23.Name = "AUS_002"
        TreeNode23.Text = "Stammdaten Ausschreibung"
        TreeNode24.Name = "AUS_002"
        TreeNode24.Text = "Ausschreibung"
        TreeNode25.Name = "AUS"
        TreeNode25.Text = "Ausschreibung"
        TreeNode26.Name = "ALF_001"
        TreeNode26.Text = "Allgemeines zur Allgemeinfaktura"
        TreeNode27.Name = "ALF_002"
        TreeNode27.Text = "Stammdaten Allgemeinfaktura"
        TreeNode28.Name = "ALF_003"
        TreeNode28.Text = "Allgemeinfaktura"
        TreeNode29.Name = "ALF"
        TreeNode29.Text = "Allgemeinfaktura"
        TreeNode30.Name = "STA_001"
        TreeNode30.Text = "Allgemeines zu den Stammdaten"
        TreeNode31.Name = "STA_002"
        TreeNode31.Text = "Globaldaten"
        TreeNode32.Name = "STA"
        TreeNode32.Text = "Stammdaten"
        TreeNode33.Name = "DAT_001"
        TreeNode33.Text = "Allgemeines zum Datenaustausch"
        TreeNode34.Name = "DAT_002"
        TreeNode34.Text = "Projekte archivieren • rearchivieren"
        TreeNode35.Name = "DAT_003"
        TreeNode35.Text = "Datenimport"
        TreeNode36.Name = "DAT_004"
        TreeNode36.Text = "Datenexport"
        TreeNode37.Name = "DAT"
        TreeNode37.Text = "Datenaustausch"
        TreeNode38.Name = "FAQ_ALL_001"
        TreeNode38.Text = "Anmeldung vereinfachen"
        TreeNode38.ToolTipText = "Die Anmeldung an die Bauauftragsrechnung vereinfachen."
        TreeNode39.Name = "FAQ_ALL_002"
        TreeNode39.Text = "Neuen Benutzer anlegen [löschen]"
        TreeNode39.ToolTipText = "Einen neuen Benutzer anlegen oder einen vorhandenen Benutzer löschen."
        TreeNode40.Name = "FAQ_ALL_003"
        TreeNode40.Text = "Zwei Projekte zu einem machen"
        TreeNode40.ToolTipText = "Mischen der Positionen von zwei oder mehr Projekten zu einem neuen Projekt [mit " &
    "einer zusätzlichen neuen höchsten Stufe]."
        TreeNode41.Name = "FAQ_ALL_004"
        TreeNode41.Text = "Eine neue höchste Stufe erzeugen [löschen]"
        TreeNode41.ToolTipText = "Hiermit kann bei den Positionen eine neue höchste Stufe [Los, Titel...] erzeugt b" &
    "zw. gelöscht werden."
        TreeNode42.Name = "FAQ_ALL_005"
        TreeNode42.Text = "Probleme beim Update der Bauauftragsrechnung (Terminalserver)"
        TreeNode42.ToolTipText = "Wenn beim Updaten der BAR Dateien nicht überschrieben werden können."
        TreeNode43.Name = "ZUGFeRD"
        TreeNode43.Text = "ZUGFeRD"
        TreeNode43.ToolTipText = "Übergabe einer Rechnung im ZUGFeRD PDF Format."
        TreeNode44.Name = "XRechnung"
        TreeNode44.Text = "XRechnung"
        TreeNode44.ToolTipText = "Übergabe einer Rechnung im XRechnungsformat XML Format."
        TreeNode45.Name = "FAQ_ALL"
        TreeNode45.Text = "Allgemein"
        TreeNode46.Name = "FAQ_KAL_001"
        TreeNode46.Text = "Warum drei Einheitspreise"
        TreeNode46.ToolTipText = "Erläuterung, warum in jeder Position drei EP's vorhanden sind."
        TreeNode47.Name = "FAQ_KAL"
        TreeNode47.Text = "Kalkulation"
        TreeNode48.Name = "FAQ_MAS_001"
        TreeNode48.Text = "Runden von Rechenansätzen"
        TreeNode48.ToolTipText = "Beschreibung der Rundungseinstellungen von Ansätzen."
        TreeNode49.Name = "FAQ_MAS_002"
        TreeNode49.Text = "Nachlässe in Rechnungen"
        TreeNode49.ToolTipText = "Beschreibung der Nachlaßbehandlung bei Rechnungen/Angeboten."
        TreeNode50.Name = "FAQ_MAS_003"
        TreeNode50.Text = "Kostenträgersteuerung"
        TreeNode51.Name = "FAQ_MAS_004"
        TreeNode51.Text = "Kopieren oder Verschieben innerhalb der Mengenermitlung"
        TreeNode52.Name = "FAQ_MAS"
        TreeNode52.Text = "Mengenermittlung"
        TreeNode53.Name = "FAQ"
        TreeNode53.Text = "Häufige Fragen [FAQ's]"
        TreeNode53.ToolTipText = "Häufig gestellte Fragen..."
        TreeNode54.Name = "BAR_ALL"
        TreeNode54.Text = "Allgemeine Änderungen"
        TreeNode54.ToolTipText = "Allgemeine Änderungsmitteilungen"
        TreeNode55.Name = "BAR_KAL"
        TreeNode55.Text = "Änderungen in der Kalkulation"
        TreeNode55.ToolTipText = "Änderungen im Bereich der Kalkulation"
        TreeNode56.Name = "BAR_MAS"
        TreeNode56.Text = "Änderungen in der Mengenermittlung"
        TreeNode56.ToolTipText = "Änderungen im Bereich der Mengenermittlung"
        TreeNode57.Name = "BAR_AUS"
        TreeNode57.Text = "Änderungen in der Ausschreibung"
        TreeNode57.ToolTipText = "Änderungen im Bereich der Ausschreibung"
        TreeNode58.Name = "BAR_ALF"
        TreeNode58.Text = "Änderungen in der Allgemeinfaktura"
        TreeNode58.ToolTipText = "Änderungen im Bereich der Allgemeinfaktura"
        TreeNode59.Name = "KAL350_STD_1619.LST"
        TreeNode59.Text = "KAL350_STD_1619.LST"
        TreeNode59.ToolTipText = "Rechnungsschreibung mit mehreren Umsatzsteuersätzen."
        TreeNode60.Name = "Knoten4"
        TreeNode60.Text = "Druckvorlagen"
        TreeNode61.Name = "BAR"
        TreeNode61.Text = "Änderungsmitteilungen"
        TreeNode61.ToolTipText = "Die aktuellen Änderungsmitteilungen in der Bauauftragsrechnung (BAR)."
        Me.TV.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode8, TreeNode15, TreeNode21, TreeNode25, TreeNode29, TreeNode32, TreeNode37, TreeNode53, TreeNode61})
        Me.TV.ShowNodeToolTips = True
        Me.TV.Size = New System.Drawing.Size(351, 688)
        Me.TV.TabIndex = 1
        '
        'RTB
        '
        Me.RTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.RTB.Location = New System.Drawing.Point(0, 0)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(1019, 688)
        Me.RTB.TabIndex = 22
        Me.RTB.Text = ""
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(975, 767)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 375
        Me.F7.Text = "F7: Ende"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1382, 24)
        Me.mnuPGM.TabIndex = 377
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_NORM, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(203, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(200, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator26, Me.tsb_CALC, Me.ToolStripSeparator100, Me.tsb_EDITOR, Me.ToolStripSeparator101, Me.tsb_HardCopy, Me.ToolStripSeparator102, Me.tsb_EXPAND, Me.ToolStripSeparator2})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1382, 25)
        Me.toolstripPGM.TabIndex = 378
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator100
        '
        Me.ToolStripSeparator100.Name = "ToolStripSeparator100"
        Me.ToolStripSeparator100.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator101
        '
        Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
        Me.ToolStripSeparator101.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_HardCopy
        '
        Me.tsb_HardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HardCopy.Image = CType(resources.GetObject("tsb_HardCopy.Image"), System.Drawing.Image)
        Me.tsb_HardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HardCopy.Name = "tsb_HardCopy"
        Me.tsb_HardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator102
        '
        Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
        Me.ToolStripSeparator102.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = My.Resources.Resources.down_16
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Knoten."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1175, 767)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(200, 25)
        Me.F11.TabIndex = 379
        Me.F11.Text = "F11: Drucken"
        '
        'BIS990
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1382, 833)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "BIS990"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "990 - BauauftragsInformationsSystem"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_FTP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FTP.ResumeLayout(False)
        Me.GB_FTP.PerformLayout()
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GB_FTP As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents TEXT_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OFD As OpenFileDialog
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents TV As TreeView
    Friend WithEvents RTB As RichTextBox
    Friend WithEvents SPLITTER_VER As SplitContainer
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents ToolStripSeparator100 As ToolStripSeparator
    Friend WithEvents tsb_EDITOR As ToolStripButton
    Friend WithEvents ToolStripSeparator101 As ToolStripSeparator
    Friend WithEvents tsb_HardCopy As ToolStripButton
    Friend WithEvents ToolStripSeparator102 As ToolStripSeparator
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_EXPAND As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
End Class
