Imports iBS
Imports Infragistics.Win
Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Designer erzeugter Code"

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iBSMENU))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSBAR", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchbegriff eingeben, dann mit Enter auslösen [Zum Anzeigen aller Projekte: Keine Eingabe, dann Enter].", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Me.menustrip = New System.Windows.Forms.MenuStrip()
        Me.tsmiAdministration = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFenster = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KADFA900 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KADGL920 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KADPP995 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GLTRANSLATE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GLKUNDENKUERZEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GLLIZENZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GLEINSTELLUNGEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRUPPE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRLIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscbFirma = New System.Windows.Forms.ToolStripComboBox()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_ALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_KAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_MAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_AUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_ALF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator124 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_IBSBAR_EXE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BAR_AEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.DD_AKTIV = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator125 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PRSUCH = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.panMenu = New System.Windows.Forms.Panel()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.splLinks = New System.Windows.Forms.SplitContainer()
        Me.splLinksOben = New System.Windows.Forms.SplitContainer()
        Me.tvwMenu = New System.Windows.Forms.TreeView()
        Me.cmnuMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiMenuPGMName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiZuFavoriten = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgMENU = New System.Windows.Forms.ImageList(Me.components)
        Me.toolsPGM = New System.Windows.Forms.ToolStrip()
        Me.tvwFAV = New System.Windows.Forms.TreeView()
        Me.cmnuFAV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFAVPGMName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiPGMausFAV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFAVPGMnachOben = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFAVPGMnachUnten = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolsFAV = New System.Windows.Forms.ToolStrip()
        Me.tvwAktivePGM = New System.Windows.Forms.TreeView()
        Me.toolsAktivePGM = New System.Windows.Forms.ToolStrip()
        Me.toolsPGMEnde = New System.Windows.Forms.ToolStrip()
        Me.splPGM = New System.Windows.Forms.Splitter()
        Me.tlpRechts = New System.Windows.Forms.TableLayoutPanel()
        Me.IBSBAR_LL27_EXE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.picIBS5 = New System.Windows.Forms.PictureBox()
        Me.picIBS4 = New System.Windows.Forms.PictureBox()
        Me.cmnuPic = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiPicAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPicEntfernen = New System.Windows.Forms.ToolStripMenuItem()
        Me.picIBS1 = New System.Windows.Forms.PictureBox()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PVANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.cmnuBGAKTI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiBGWAKTI = New System.Windows.Forms.ToolStripMenuItem()
        Me.timerDruckVerwaltung = New System.Windows.Forms.Timer(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.menustrip.SuspendLayout()
        Me.panMenu.SuspendLayout()
        CType(Me.splLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splLinks.Panel1.SuspendLayout()
        Me.splLinks.Panel2.SuspendLayout()
        Me.splLinks.SuspendLayout()
        CType(Me.splLinksOben, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splLinksOben.Panel1.SuspendLayout()
        Me.splLinksOben.Panel2.SuspendLayout()
        Me.splLinksOben.SuspendLayout()
        Me.cmnuMenu.SuspendLayout()
        Me.cmnuFAV.SuspendLayout()
        Me.tlpRechts.SuspendLayout()
        CType(Me.picIBS5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIBS4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuPic.SuspendLayout()
        CType(Me.picIBS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuBGAKTI.SuspendLayout()
        Me.SuspendLayout()
        '
        'menustrip
        '
        Me.menustrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menustrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAdministration, Me.tsmiFenster, Me.tsm_BAR, Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsmiFZ, Me.tscbFirma, Me.tsm_HILFE, Me.tsb_PRSUCH, Me.tsb_POSUCH})
        Me.menustrip.Location = New System.Drawing.Point(0, 0)
        Me.menustrip.Name = "menustrip"
        Me.menustrip.ShowItemToolTips = True
        Me.menustrip.Size = New System.Drawing.Size(1117, 32)
        Me.menustrip.TabIndex = 32
        Me.menustrip.Text = "MenuStrip1"
        '
        'tsmiAdministration
        '
        Me.tsmiAdministration.Name = "tsmiAdministration"
        Me.tsmiAdministration.Size = New System.Drawing.Size(121, 28)
        Me.tsmiAdministration.Text = "Administration"
        '
        'tsmiFenster
        '
        Me.tsmiFenster.Name = "tsmiFenster"
        Me.tsmiFenster.Size = New System.Drawing.Size(70, 28)
        Me.tsmiFenster.Text = "Fenster"
        '
        'tsm_BAR
        '
        Me.tsm_BAR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_KADFA900, Me.tsm_KADGL920, Me.tsm_KADPP995, Me.ToolStripSeparator12, Me.tsm_GLTRANSLATE, Me.ToolStripSeparator13, Me.tsm_GLKUNDENKUERZEL, Me.tsm_GLLIZENZ, Me.tsm_GLEINSTELLUNGEN, Me.ToolStripSeparator38})
        Me.tsm_BAR.Name = "tsm_BAR"
        Me.tsm_BAR.Size = New System.Drawing.Size(153, 28)
        Me.tsm_BAR.Text = "&Einstellungen (BAR)"
        Me.tsm_BAR.ToolTipText = "Einstellungen für die Bauauftragsrechnung (BAR)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_KADFA900
        '
        Me.tsm_KADFA900.Name = "tsm_KADFA900"
        Me.tsm_KADFA900.Size = New System.Drawing.Size(266, 26)
        Me.tsm_KADFA900.Text = "900 Benutzereinstellungen"
        '
        'tsm_KADGL920
        '
        Me.tsm_KADGL920.Name = "tsm_KADGL920"
        Me.tsm_KADGL920.Size = New System.Drawing.Size(266, 26)
        Me.tsm_KADGL920.Text = "920 Globaleinstellungen"
        Me.tsm_KADGL920.ToolTipText = "Globale Einstellungen wie Bauakte..."
        '
        'tsm_KADPP995
        '
        Me.tsm_KADPP995.Name = "tsm_KADPP995"
        Me.tsm_KADPP995.Size = New System.Drawing.Size(266, 26)
        Me.tsm_KADPP995.Text = "995 Prüfprogramme..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_GLTRANSLATE
        '
        Me.tsm_GLTRANSLATE.Name = "tsm_GLTRANSLATE"
        Me.tsm_GLTRANSLATE.Size = New System.Drawing.Size(266, 26)
        Me.tsm_GLTRANSLATE.Text = "Spracheinstellungen"
        Me.tsm_GLTRANSLATE.ToolTipText = "Verwaltung eigener oder französicher Maskentexte [Nur Administratoren!]"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_GLKUNDENKUERZEL
        '
        Me.tsm_GLKUNDENKUERZEL.Name = "tsm_GLKUNDENKUERZEL"
        Me.tsm_GLKUNDENKUERZEL.Size = New System.Drawing.Size(266, 26)
        Me.tsm_GLKUNDENKUERZEL.Text = "GLKUNDENKUERZEL"
        Me.tsm_GLKUNDENKUERZEL.Visible = False
        '
        'tsm_GLLIZENZ
        '
        Me.tsm_GLLIZENZ.Name = "tsm_GLLIZENZ"
        Me.tsm_GLLIZENZ.Size = New System.Drawing.Size(266, 26)
        Me.tsm_GLLIZENZ.Text = "GLLIZENZ"
        Me.tsm_GLLIZENZ.Visible = False
        '
        'tsm_GLEINSTELLUNGEN
        '
        Me.tsm_GLEINSTELLUNGEN.Name = "tsm_GLEINSTELLUNGEN"
        Me.tsm_GLEINSTELLUNGEN.Size = New System.Drawing.Size(266, 26)
        Me.tsm_GLEINSTELLUNGEN.Text = "GLEINSTELLUNGEN"
        Me.tsm_GLEINSTELLUNGEN.Visible = False
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_F, Me.ToolStripSeparator8})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 28)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(230, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(233, 26)
        Me.tsm_F.Text = "Projekt&finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(230, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsm_GRUPPE, Me.tsm_PRLIST, Me.ToolStripSeparator7})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 28)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_GRUPPE
        '
        Me.tsm_GRUPPE.CheckOnClick = True
        Me.tsm_GRUPPE.Name = "tsm_GRUPPE"
        Me.tsm_GRUPPE.Size = New System.Drawing.Size(266, 26)
        Me.tsm_GRUPPE.Text = "Projektliste nach Gruppen"
        Me.tsm_GRUPPE.ToolTipText = "Es werden nur diejenigen Projekte gelistet, deren Gruppe mit der Gruppe in Ihren" &
    " Benutzereinstellungen übereinstimmt."
        '
        'tsm_PRLIST
        '
        Me.tsm_PRLIST.CheckOnClick = True
        Me.tsm_PRLIST.Name = "tsm_PRLIST"
        Me.tsm_PRLIST.Size = New System.Drawing.Size(266, 26)
        Me.tsm_PRLIST.Text = "Keine Projektliste erstellen"
        Me.tsm_PRLIST.ToolTipText = "Aktiviert: Es wird keine Projektliste erstellt."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(263, 6)
        '
        'tsmiFZ
        '
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(30, 28)
        Me.tsmiFZ.Text = "?"
        Me.tsmiFZ.Visible = False
        '
        'tscbFirma
        '
        Me.tscbFirma.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscbFirma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFirma.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tscbFirma.Name = "tscbFirma"
        Me.tscbFirma.Size = New System.Drawing.Size(332, 28)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_BIS, Me.tsm_AM, Me.ToolStripSeparator31, Me.tsm_FAVI, Me.ToolStripMenuItem3, Me.ToolStripSeparator41})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(30, 28)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_BIS
        '
        Me.tsm_BIS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_BIS.Name = "tsm_BIS"
        Me.tsm_BIS.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BIS.Size = New System.Drawing.Size(372, 26)
        Me.tsm_BIS.Text = "BauauftragsInformationsSystem"
        Me.tsm_BIS.ToolTipText = "BauauftragsInformationsSystem"
        '
        'tsm_AM
        '
        Me.tsm_AM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_AM_ALL, Me.tsm_AM_KAL, Me.tsm_AM_MAS, Me.tsm_AM_AUS, Me.tsm_AM_ALF, Me.ToolStripSeparator124})
        Me.tsm_AM.Name = "tsm_AM"
        Me.tsm_AM.Size = New System.Drawing.Size(372, 26)
        Me.tsm_AM.Text = "Änderungsmitteilungen"
        Me.tsm_AM.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_AM_ALL
        '
        Me.tsm_AM_ALL.Name = "tsm_AM_ALL"
        Me.tsm_AM_ALL.Size = New System.Drawing.Size(215, 26)
        Me.tsm_AM_ALL.Text = "Allgemein"
        '
        'tsm_AM_KAL
        '
        Me.tsm_AM_KAL.Name = "tsm_AM_KAL"
        Me.tsm_AM_KAL.Size = New System.Drawing.Size(215, 26)
        Me.tsm_AM_KAL.Text = "Kalkulation"
        '
        'tsm_AM_MAS
        '
        Me.tsm_AM_MAS.Name = "tsm_AM_MAS"
        Me.tsm_AM_MAS.Size = New System.Drawing.Size(215, 26)
        Me.tsm_AM_MAS.Text = "Mengenermittlung"
        '
        'tsm_AM_AUS
        '
        Me.tsm_AM_AUS.Name = "tsm_AM_AUS"
        Me.tsm_AM_AUS.Size = New System.Drawing.Size(215, 26)
        Me.tsm_AM_AUS.Text = "Ausschreibung"
        '
        'tsm_AM_ALF
        '
        Me.tsm_AM_ALF.Name = "tsm_AM_ALF"
        Me.tsm_AM_ALF.Size = New System.Drawing.Size(215, 26)
        Me.tsm_AM_ALF.Text = "Allgemeinfaktura"
        '
        'ToolStripSeparator124
        '
        Me.ToolStripSeparator124.Name = "ToolStripSeparator124"
        Me.ToolStripSeparator124.Size = New System.Drawing.Size(212, 6)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(369, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = My.Resources.Resources.apps_16
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(372, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_Miberen, Me.tsm_Fenrivia, Me.ToolStripSeparator84, Me.tsm_Beck, Me.ToolStripSeparator85, Me.tsm_IBSBAR_EXE, Me.tsm_BAR_AEN, Me.ToolStripSeparator50, Me.DD_AKTIV, Me.ToolStripSeparator125})
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.phone_16
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(372, 26)
        Me.ToolStripMenuItem3.Text = "Hotline • Download"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(504, 6)
        '
        'tsm_Miberen
        '
        Me.tsm_Miberen.Image = My.Resources.Resources.phone_16
        Me.tsm_Miberen.Name = "tsm_Miberen"
        Me.tsm_Miberen.Size = New System.Drawing.Size(507, 26)
        Me.tsm_Miberen.Text = "M. Muster · 0000 000000 · BAR@vendor.example"
        Me.tsm_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_Fenrivia
        '
        Me.tsm_Fenrivia.Image = My.Resources.Resources.phone_16
        Me.tsm_Fenrivia.Name = "tsm_Fenrivia"
        Me.tsm_Fenrivia.Size = New System.Drawing.Size(507, 26)
        Me.tsm_Fenrivia.Text = "M. Beispiel · 00000 00000 · m_beispiel@partner.example"
        Me.tsm_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(504, 6)
        '
        'tsm_Beck
        '
        Me.tsm_Beck.Image = My.Resources.Resources.phone_16
        Me.tsm_Beck.Name = "tsm_Beck"
        Me.tsm_Beck.Size = New System.Drawing.Size(507, 26)
        Me.tsm_Beck.Text = "U. Mustermann · 00000 0000 00 · u_mustermann@partner.example"
        Me.tsm_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator85
        '
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(504, 6)
        '
        'tsm_IBSBAR_EXE
        '
        Me.tsm_IBSBAR_EXE.Image = My.Resources.Resources.apps_16
        Me.tsm_IBSBAR_EXE.Name = "tsm_IBSBAR_EXE"
        Me.tsm_IBSBAR_EXE.Size = New System.Drawing.Size(507, 26)
        Me.tsm_IBSBAR_EXE.Text = "Download Bauauftragsrechnung [I:\DOTNET\IBSBAR_LL27.EXE]"
        Me.tsm_IBSBAR_EXE.ToolTipText = "Update BAR (List & Label 27!)"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(504, 6)
        '
        'tsm_BAR_AEN
        '
        Me.tsm_BAR_AEN.Image = My.Resources.Resources.apps_16
        Me.tsm_BAR_AEN.Name = "tsm_BAR_AEN"
        Me.tsm_BAR_AEN.Size = New System.Drawing.Size(507, 26)
        Me.tsm_BAR_AEN.Text = "Download Änderungsmitteilungen"
        Me.tsm_BAR_AEN.Visible = False
        '
        'DD_AKTIV
        '
        Me.DD_AKTIV.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.DD_AKTIV.Name = "DD_AKTIV"
        Me.DD_AKTIV.Size = New System.Drawing.Size(300, 28)
        Me.DD_AKTIV.ToolTipText = "Momentan aktive Benutzer der Bauauftragsrechnung"
        '
        'ToolStripSeparator125
        '
        Me.ToolStripSeparator125.Name = "ToolStripSeparator125"
        Me.ToolStripSeparator125.Size = New System.Drawing.Size(504, 6)
        Me.ToolStripSeparator125.Visible = False
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(369, 6)
        '
        'tsb_PRSUCH
        '
        Me.tsb_PRSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
        Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
        Me.tsb_PRSUCH.Size = New System.Drawing.Size(29, 25)
        Me.tsb_PRSUCH.Text = "Suchen"
        Me.tsb_PRSUCH.ToolTipText = "Suchen nach Projekten/Hinterlegung der Referenzprojekte"
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(29, 25)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Liste der Positionen des aktuellen Projektes."
        '
        'panMenu
        '
        Me.panMenu.Controls.Add(Me.F3)
        Me.panMenu.Controls.Add(Me.UPB)
        Me.panMenu.Controls.Add(Me.splLinks)
        Me.panMenu.Controls.Add(Me.toolsPGMEnde)
        Me.panMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panMenu.Location = New System.Drawing.Point(0, 32)
        Me.panMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.panMenu.Name = "panMenu"
        Me.panMenu.Size = New System.Drawing.Size(359, 543)
        Me.panMenu.TabIndex = 33
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(159, 515)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(200, 25)
        Me.F3.TabIndex = 297
        Me.F3.Text = "F3: Alle Projekte einlesen"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(8, 515)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(53, 25)
        Me.UPB.TabIndex = 296
        Me.UPB.Text = "[Formatted]"
        '
        'splLinks
        '
        Me.splLinks.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splLinks.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splLinks.Location = New System.Drawing.Point(0, 0)
        Me.splLinks.Margin = New System.Windows.Forms.Padding(4)
        Me.splLinks.Name = "splLinks"
        Me.splLinks.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splLinks.Panel1
        '
        Me.splLinks.Panel1.Controls.Add(Me.splLinksOben)
        '
        'splLinks.Panel2
        '
        Me.splLinks.Panel2.Controls.Add(Me.tvwAktivePGM)
        Me.splLinks.Panel2.Controls.Add(Me.toolsAktivePGM)
        Me.splLinks.Size = New System.Drawing.Size(359, 512)
        Me.splLinks.SplitterDistance = 349
        Me.splLinks.SplitterWidth = 5
        Me.splLinks.TabIndex = 20
        Me.splLinks.TabStop = False
        '
        'splLinksOben
        '
        Me.splLinksOben.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splLinksOben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splLinksOben.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splLinksOben.Location = New System.Drawing.Point(0, 0)
        Me.splLinksOben.Margin = New System.Windows.Forms.Padding(4)
        Me.splLinksOben.Name = "splLinksOben"
        Me.splLinksOben.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splLinksOben.Panel1
        '
        Me.splLinksOben.Panel1.Controls.Add(Me.tvwMenu)
        Me.splLinksOben.Panel1.Controls.Add(Me.toolsPGM)
        '
        'splLinksOben.Panel2
        '
        Me.splLinksOben.Panel2.Controls.Add(Me.tvwFAV)
        Me.splLinksOben.Panel2.Controls.Add(Me.toolsFAV)
        Me.splLinksOben.Size = New System.Drawing.Size(359, 349)
        Me.splLinksOben.SplitterDistance = 149
        Me.splLinksOben.SplitterWidth = 5
        Me.splLinksOben.TabIndex = 19
        Me.splLinksOben.TabStop = False
        '
        'tvwMenu
        '
        Me.tvwMenu.ContextMenuStrip = Me.cmnuMenu
        Me.tvwMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwMenu.FullRowSelect = True
        Me.tvwMenu.ImageIndex = 0
        Me.tvwMenu.ImageList = Me.imgMENU
        Me.tvwMenu.Location = New System.Drawing.Point(0, 25)
        Me.tvwMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.tvwMenu.Name = "tvwMenu"
        Me.tvwMenu.SelectedImageIndex = 0
        Me.tvwMenu.Size = New System.Drawing.Size(355, 120)
        Me.tvwMenu.TabIndex = 14
        '
        'cmnuMenu
        '
        Me.cmnuMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMenuPGMName, Me.ToolStripSeparator2, Me.tsmiZuFavoriten})
        Me.cmnuMenu.Name = "cmnuMenu"
        Me.cmnuMenu.Size = New System.Drawing.Size(235, 58)
        '
        'tsmiMenuPGMName
        '
        Me.tsmiMenuPGMName.Name = "tsmiMenuPGMName"
        Me.tsmiMenuPGMName.Size = New System.Drawing.Size(234, 24)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(231, 6)
        '
        'tsmiZuFavoriten
        '
        Me.tsmiZuFavoriten.Name = "tsmiZuFavoriten"
        Me.tsmiZuFavoriten.Size = New System.Drawing.Size(234, 24)
        Me.tsmiZuFavoriten.Text = "zu Favoriten hinzufügen"
        '
        'imgMENU
        '
        Me.imgMENU.ImageStream = CType(resources.GetObject("imgMENU.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMENU.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMENU.Images.SetKeyName(0, "")
        Me.imgMENU.Images.SetKeyName(1, "")
        Me.imgMENU.Images.SetKeyName(2, "app")
        Me.imgMENU.Images.SetKeyName(3, "")
        Me.imgMENU.Images.SetKeyName(4, "")
        Me.imgMENU.Images.SetKeyName(5, "app2")
        '
        'toolsPGM
        '
        Me.toolsPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolsPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolsPGM.Location = New System.Drawing.Point(0, 0)
        Me.toolsPGM.Name = "toolsPGM"
        Me.toolsPGM.Size = New System.Drawing.Size(355, 25)
        Me.toolsPGM.TabIndex = 18
        '
        'tvwFAV
        '
        Me.tvwFAV.ContextMenuStrip = Me.cmnuFAV
        Me.tvwFAV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwFAV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwFAV.FullRowSelect = True
        Me.tvwFAV.ImageIndex = 0
        Me.tvwFAV.ImageList = Me.imgMENU
        Me.tvwFAV.Location = New System.Drawing.Point(0, 25)
        Me.tvwFAV.Margin = New System.Windows.Forms.Padding(4)
        Me.tvwFAV.Name = "tvwFAV"
        Me.tvwFAV.SelectedImageIndex = 0
        Me.tvwFAV.Size = New System.Drawing.Size(355, 166)
        Me.tvwFAV.TabIndex = 20
        '
        'cmnuFAV
        '
        Me.cmnuFAV.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuFAV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFAVPGMName, Me.ToolStripSeparator3, Me.tsmiPGMausFAV, Me.ToolStripSeparator5, Me.tsmiFAVPGMnachOben, Me.tsmiFAVPGMnachUnten})
        Me.cmnuFAV.Name = "cmnuFAV"
        Me.cmnuFAV.Size = New System.Drawing.Size(297, 120)
        '
        'tsmiFAVPGMName
        '
        Me.tsmiFAVPGMName.Name = "tsmiFAVPGMName"
        Me.tsmiFAVPGMName.Size = New System.Drawing.Size(296, 26)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(293, 6)
        '
        'tsmiPGMausFAV
        '
        Me.tsmiPGMausFAV.Image = My.Resources.Resources.trash_16
        Me.tsmiPGMausFAV.Name = "tsmiPGMausFAV"
        Me.tsmiPGMausFAV.Size = New System.Drawing.Size(296, 26)
        Me.tsmiPGMausFAV.Text = "Program aus Favoriten entfernen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(293, 6)
        '
        'tsmiFAVPGMnachOben
        '
        Me.tsmiFAVPGMnachOben.Image = My.Resources.Resources.up_16
        Me.tsmiFAVPGMnachOben.Name = "tsmiFAVPGMnachOben"
        Me.tsmiFAVPGMnachOben.Size = New System.Drawing.Size(296, 26)
        Me.tsmiFAVPGMnachOben.Text = "nach oben"
        '
        'tsmiFAVPGMnachUnten
        '
        Me.tsmiFAVPGMnachUnten.Image = My.Resources.Resources.down_16
        Me.tsmiFAVPGMnachUnten.Name = "tsmiFAVPGMnachUnten"
        Me.tsmiFAVPGMnachUnten.Size = New System.Drawing.Size(296, 26)
        Me.tsmiFAVPGMnachUnten.Text = "nach unten"
        '
        'toolsFAV
        '
        Me.toolsFAV.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolsFAV.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolsFAV.Location = New System.Drawing.Point(0, 0)
        Me.toolsFAV.Name = "toolsFAV"
        Me.toolsFAV.Size = New System.Drawing.Size(355, 25)
        Me.toolsFAV.TabIndex = 19
        '
        'tvwAktivePGM
        '
        Me.tvwAktivePGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAktivePGM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwAktivePGM.FullRowSelect = True
        Me.tvwAktivePGM.ImageIndex = 0
        Me.tvwAktivePGM.ImageList = Me.imgMENU
        Me.tvwAktivePGM.Location = New System.Drawing.Point(0, 25)
        Me.tvwAktivePGM.Margin = New System.Windows.Forms.Padding(4)
        Me.tvwAktivePGM.Name = "tvwAktivePGM"
        Me.tvwAktivePGM.SelectedImageIndex = 0
        Me.tvwAktivePGM.Size = New System.Drawing.Size(355, 129)
        Me.tvwAktivePGM.TabIndex = 20
        '
        'toolsAktivePGM
        '
        Me.toolsAktivePGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolsAktivePGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolsAktivePGM.Location = New System.Drawing.Point(0, 0)
        Me.toolsAktivePGM.Name = "toolsAktivePGM"
        Me.toolsAktivePGM.Size = New System.Drawing.Size(355, 25)
        Me.toolsAktivePGM.TabIndex = 21
        '
        'toolsPGMEnde
        '
        Me.toolsPGMEnde.AutoSize = False
        Me.toolsPGMEnde.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.toolsPGMEnde.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolsPGMEnde.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolsPGMEnde.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.toolsPGMEnde.Location = New System.Drawing.Point(0, 512)
        Me.toolsPGMEnde.Name = "toolsPGMEnde"
        Me.toolsPGMEnde.Size = New System.Drawing.Size(359, 31)
        Me.toolsPGMEnde.TabIndex = 18
        Me.toolsPGMEnde.Text = "ToolStrip1"
        '
        'splPGM
        '
        Me.splPGM.Location = New System.Drawing.Point(359, 32)
        Me.splPGM.Margin = New System.Windows.Forms.Padding(4)
        Me.splPGM.Name = "splPGM"
        Me.splPGM.Size = New System.Drawing.Size(4, 543)
        Me.splPGM.TabIndex = 35
        Me.splPGM.TabStop = False
        '
        'tlpRechts
        '
        Me.tlpRechts.ColumnCount = 2
        Me.tlpRechts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRechts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRechts.Controls.Add(Me.IBSBAR_LL27_EXE, 0, 3)
        Me.tlpRechts.Controls.Add(Me.picIBS5, 0, 2)
        Me.tlpRechts.Controls.Add(Me.picIBS4, 0, 1)
        Me.tlpRechts.Controls.Add(Me.picIBS1, 0, 0)
        Me.tlpRechts.Controls.Add(Me.PRANZ, 1, 0)
        Me.tlpRechts.Controls.Add(Me.PVANZ, 1, 1)
        Me.tlpRechts.Controls.Add(Me.SUEIN, 1, 2)
        Me.tlpRechts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRechts.Location = New System.Drawing.Point(363, 32)
        Me.tlpRechts.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpRechts.Name = "tlpRechts"
        Me.tlpRechts.RowCount = 5
        Me.tlpRechts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRechts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRechts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.tlpRechts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpRechts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpRechts.Size = New System.Drawing.Size(754, 543)
        Me.tlpRechts.TabIndex = 39
        '
        'IBSBAR_LL27_EXE
        '
        Me.IBSBAR_LL27_EXE.AutoSize = True
        Me.IBSBAR_LL27_EXE.iBSMerkmal01 = Nothing
        Me.IBSBAR_LL27_EXE.iBSMerkmal02 = Nothing
        Me.IBSBAR_LL27_EXE.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.IBSBAR_LL27_EXE.Location = New System.Drawing.Point(3, 497)
        Me.IBSBAR_LL27_EXE.Name = "IBSBAR_LL27_EXE"
        Me.IBSBAR_LL27_EXE.Size = New System.Drawing.Size(265, 17)
        Me.IBSBAR_LL27_EXE.TabIndex = 316
        Me.IBSBAR_LL27_EXE.TabStop = True
        Me.IBSBAR_LL27_EXE.Text = "http://www.vendor.example/IBSBAR_LL27.exe"
        UltraToolTipInfo4.ToolTipText = "ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSBA" &
    "R"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSBAR_LL27_EXE, UltraToolTipInfo4)
        Me.IBSBAR_LL27_EXE.Visible = False
        '
        'picIBS5
        '
        Me.picIBS5.BackColor = System.Drawing.Color.White
        Me.picIBS5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picIBS5.Location = New System.Drawing.Point(4, 470)
        Me.picIBS5.Margin = New System.Windows.Forms.Padding(4)
        Me.picIBS5.Name = "picIBS5"
        Me.picIBS5.Size = New System.Drawing.Size(369, 23)
        Me.picIBS5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIBS5.TabIndex = 5
        Me.picIBS5.TabStop = False
        '
        'picIBS4
        '
        Me.picIBS4.BackColor = System.Drawing.Color.White
        Me.picIBS4.ContextMenuStrip = Me.cmnuPic
        Me.picIBS4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picIBS4.Location = New System.Drawing.Point(4, 237)
        Me.picIBS4.Margin = New System.Windows.Forms.Padding(4)
        Me.picIBS4.Name = "picIBS4"
        Me.picIBS4.Size = New System.Drawing.Size(369, 225)
        Me.picIBS4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIBS4.TabIndex = 1
        Me.picIBS4.TabStop = False
        '
        'cmnuPic
        '
        Me.cmnuPic.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuPic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPicAendern, Me.tsmiPicEntfernen})
        Me.cmnuPic.Name = "cmnuPic"
        Me.cmnuPic.Size = New System.Drawing.Size(233, 52)
        '
        'tsmiPicAendern
        '
        Me.tsmiPicAendern.Name = "tsmiPicAendern"
        Me.tsmiPicAendern.Size = New System.Drawing.Size(232, 24)
        Me.tsmiPicAendern.Text = "Eigenes Bild auswählen"
        '
        'tsmiPicEntfernen
        '
        Me.tsmiPicEntfernen.Name = "tsmiPicEntfernen"
        Me.tsmiPicEntfernen.Size = New System.Drawing.Size(232, 24)
        Me.tsmiPicEntfernen.Text = "Eigenes Bild entfernen"
        '
        'picIBS1
        '
        Me.picIBS1.BackColor = System.Drawing.Color.White
        Me.picIBS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picIBS1.Image = CType(resources.GetObject("picIBS1.Image"), System.Drawing.Image)
        Me.picIBS1.Location = New System.Drawing.Point(4, 4)
        Me.picIBS1.Margin = New System.Windows.Forms.Padding(4)
        Me.picIBS1.Name = "picIBS1"
        Me.picIBS1.Size = New System.Drawing.Size(369, 225)
        Me.picIBS1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIBS1.TabIndex = 0
        Me.picIBS1.TabStop = False
        '
        'PRANZ
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance5
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance6
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance2
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance10
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance3
        Appearance4.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(381, 4)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(369, 225)
        Me.PRANZ.TabIndex = 0
        Me.PRANZ.Text = "IBSuGrid1"
        '
        'PVANZ
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PVANZ.DisplayLayout.Appearance = Appearance13
        Me.PVANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PVANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.PVANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.PVANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PVANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PVANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PVANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.PVANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PVANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PVANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.PVANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PVANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.PVANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.PVANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PVANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.PVANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.PVANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PVANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.PVANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PVANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PVANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PVANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PVANZ.iBSHilfe_Einsprung = Nothing
        Me.PVANZ.iBSMerkmal01 = Nothing
        Me.PVANZ.iBSMerkmal02 = Nothing
        Me.PVANZ.Location = New System.Drawing.Point(380, 236)
        Me.PVANZ.Name = "PVANZ"
        Me.PVANZ.Size = New System.Drawing.Size(371, 227)
        Me.PVANZ.TabIndex = 276
        '
        'SUEIN
        '
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = CType(0, Short)
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(381, 470)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(369, 23)
        Me.SUEIN.TabIndex = 285
        UltraToolTipInfo3.ToolTipText = "Suchbegriff eingeben, dann mit Enter auslösen [Zum Anzeigen aller Projekte: Kein" &
    "e Eingabe, dann Enter]."
        UltraToolTipInfo3.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo3)
        Me.SUEIN.WordWrap = False
        '
        'cmnuBGAKTI
        '
        Me.cmnuBGAKTI.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuBGAKTI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBGWAKTI})
        Me.cmnuBGAKTI.Name = "cmnuBGAKTI"
        Me.cmnuBGAKTI.Size = New System.Drawing.Size(216, 28)
        '
        'tsmiBGWAKTI
        '
        Me.tsmiBGWAKTI.Name = "tsmiBGWAKTI"
        Me.tsmiBGWAKTI.Size = New System.Drawing.Size(215, 24)
        Me.tsmiBGWAKTI.Text = "Hintergrundaktionen"
        '
        'timerDruckVerwaltung
        '
        Me.timerDruckVerwaltung.Interval = 10000
        '
        'UTOOLTIP
        '
        '
        'iBSMENU
        '
        Me.UTOOLTIP.ContainingControl = Me
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1117, 607)
        Me.Controls.Add(Me.tlpRechts)
        Me.Controls.Add(Me.splPGM)
        Me.Controls.Add(Me.panMenu)
        Me.Controls.Add(Me.menustrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iBSMitStatusStrip = False
        Me.iBSRelease = "01.07"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menustrip
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "iBSMENU"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.menustrip, 0)
        Me.Controls.SetChildIndex(Me.panMenu, 0)
        Me.Controls.SetChildIndex(Me.splPGM, 0)
        Me.Controls.SetChildIndex(Me.tlpRechts, 0)
        Me.menustrip.ResumeLayout(False)
        Me.menustrip.PerformLayout()
        Me.panMenu.ResumeLayout(False)
        Me.splLinks.Panel1.ResumeLayout(False)
        Me.splLinks.Panel2.ResumeLayout(False)
        Me.splLinks.Panel2.PerformLayout()
        CType(Me.splLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splLinks.ResumeLayout(False)
        Me.splLinksOben.Panel1.ResumeLayout(False)
        Me.splLinksOben.Panel1.PerformLayout()
        Me.splLinksOben.Panel2.ResumeLayout(False)
        Me.splLinksOben.Panel2.PerformLayout()
        CType(Me.splLinksOben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splLinksOben.ResumeLayout(False)
        Me.cmnuMenu.ResumeLayout(False)
        Me.cmnuFAV.ResumeLayout(False)
        Me.tlpRechts.ResumeLayout(False)
        Me.tlpRechts.PerformLayout()
        CType(Me.picIBS5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIBS4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuPic.ResumeLayout(False)
        CType(Me.picIBS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuBGAKTI.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
