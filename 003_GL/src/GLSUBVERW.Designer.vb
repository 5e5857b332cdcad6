Partial Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Button61 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ADUSER")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSUBVERW))
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uneSB_BETRAG1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uteUSER_AEND = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TELLERIOLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteDAT_AEND = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.TELLERIOLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteUSER_ANL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TELLERIOLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteDAT_ANL = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.TELLERIOLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteSB_ERHALTEN_AM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSB_BEANTRAGT_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.udteSB_BEANTRAGT_AM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteSB_DAT_WIEDERVORLAGE = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.uteSB_KTEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblBETRAG1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteSB_LTEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.utePLZ_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteSTR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteNAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneIDENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton()
        Me.utcpAdressen = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugAdressen = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFKTFreistellung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFKTBescheinigung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFKT_FibuKonten = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSuche = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.txtSuchtext = New CYLARIA.ENTW.iBS.iBSTextBox()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteFS_IDENT_ARCHIV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblFS_IDENT_ARCHIV = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnArchivZuordnen = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnArchivieren = New CYLARIA.ENTW.iBS.iBSButton()
        Me.uteLKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.grpFS_Firma = New System.Windows.Forms.GroupBox()
        Me.ucboFS_FIRMA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.grpFS_FINANZAMT = New System.Windows.Forms.GroupBox()
        Me.uteFS_T_FIN_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneFS_FIN_NR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ucboFS_BUNDESLAND = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.grpFS_Freibetrag = New System.Windows.Forms.GroupBox()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneAB_STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneZ_BETRAG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneR_BETRAG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ucboFS_FREIBETRAG = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.grpFS_Steuerdaten = New System.Windows.Forms.GroupBox()
        Me.btnEIBE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.uteFS_SICHERHEITS_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteFS_STEUER_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteFS_GUELTIG_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteFS_GUELTIG_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.uosFS_ART = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneFS_LFDNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ugFS = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkFSExcel = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uosFSdrucken = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.btnFSdrucken = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uteUST1TG_T_FIN_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneUST1TG_FIN_NR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ucboUST1TG_BUNDESLAND = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteUST1TG_STEUER_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteUST1TG_GUELTIG_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteUST1TG_GUELTIG_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneUST1TG_LFDNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ugUST1TG = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteSB_IDENT_ARCHIV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblSB_IDENT_ARCHIV = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnArchivierenSB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnArchivZuordnenSB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utcSB = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.udteSB_GUELTIG_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ugSB = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.udteSB_GUELTIG_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.ucboSB_ART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneSB_LFDNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.udteSBdruckenRZbis = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.TELLERIOLabel29 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteSBdruckenRZvon = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.TELLERIOLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uosSBdruckenWie = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.btnSBdrucken = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ugSBdruckenSB_ART = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.statusstripBottom = New System.Windows.Forms.StatusStrip()
        Me.tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAnzeige = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAnzeigeInaktiv = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProgrammParameter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPAR_GLBESCHART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEIBEbisher = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInitSDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.utcpSHared = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.IBSuTextEditor3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuNumericEditor1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuTextEditor5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSButton1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSButton2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuTextEditor7 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor8 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor9 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuNumericEditor2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuTextEditor10 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSButton3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSButton4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cmnuArchiv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiArchivZuordnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiArchivLoesen = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.uneSB_BETRAG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSER_AEND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteDAT_AEND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSER_ANL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteDAT_ANL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteSB_ERHALTEN_AM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSB_BEANTRAGT_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteSB_BEANTRAGT_AM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteSB_DAT_WIEDERVORLAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSB_KTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.uteSB_LTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcpAdressen.SuspendLayout()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnFunktionen.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.uteFS_IDENT_ARCHIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFS_Firma.SuspendLayout()
        CType(Me.ucboFS_FIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFS_FINANZAMT.SuspendLayout()
        CType(Me.uteFS_T_FIN_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFS_FIN_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFS_BUNDESLAND, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFS_Freibetrag.SuspendLayout()
        CType(Me.uneAB_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneZ_BETRAG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneR_BETRAG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFS_FREIBETRAG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFS_Steuerdaten.SuspendLayout()
        CType(Me.uteFS_SICHERHEITS_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFS_STEUER_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteFS_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteFS_GUELTIG_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosFS_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFS_LFDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugFS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.uchkFSExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosFSdrucken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uteUST1TG_T_FIN_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneUST1TG_FIN_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboUST1TG_BUNDESLAND, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uteUST1TG_STEUER_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteUST1TG_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteUST1TG_GUELTIG_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneUST1TG_LFDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugUST1TG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.uteSB_IDENT_ARCHIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcSB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcSB.SuspendLayout()
        CType(Me.udteSB_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugSB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteSB_GUELTIG_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboSB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSB_LFDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.udteSBdruckenRZbis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteSBdruckenRZvon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosSBdruckenWie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugSBdruckenSB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusstripBottom.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.utcpSHared.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuNumericEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuNumericEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuArchiv.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.uneSB_BETRAG1)
        Me.UltraTabPageControl6.Controls.Add(Me.uteUSER_AEND)
        Me.UltraTabPageControl6.Controls.Add(Me.TELLERIOLabel26)
        Me.UltraTabPageControl6.Controls.Add(Me.udteDAT_AEND)
        Me.UltraTabPageControl6.Controls.Add(Me.TELLERIOLabel27)
        Me.UltraTabPageControl6.Controls.Add(Me.uteUSER_ANL)
        Me.UltraTabPageControl6.Controls.Add(Me.TELLERIOLabel25)
        Me.UltraTabPageControl6.Controls.Add(Me.udteDAT_ANL)
        Me.UltraTabPageControl6.Controls.Add(Me.TELLERIOLabel24)
        Me.UltraTabPageControl6.Controls.Add(Me.IBSLabel23)
        Me.UltraTabPageControl6.Controls.Add(Me.udteSB_ERHALTEN_AM)
        Me.UltraTabPageControl6.Controls.Add(Me.IBSLabel19)
        Me.UltraTabPageControl6.Controls.Add(Me.uteSB_BEANTRAGT_VON)
        Me.UltraTabPageControl6.Controls.Add(Me.udteSB_BEANTRAGT_AM)
        Me.UltraTabPageControl6.Controls.Add(Me.IBSLabel16)
        Me.UltraTabPageControl6.Controls.Add(Me.udteSB_DAT_WIEDERVORLAGE)
        Me.UltraTabPageControl6.Controls.Add(Me.uteSB_KTEXT)
        Me.UltraTabPageControl6.Controls.Add(Me.IBSLabel17)
        Me.UltraTabPageControl6.Controls.Add(Me.IBSLabel15)
        Me.UltraTabPageControl6.Controls.Add(Me.lblBETRAG1)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(953, 152)
        '
        'uneSB_BETRAG1
        '
        Me.uneSB_BETRAG1.FormatString = "N2"
        Me.uneSB_BETRAG1.iBSAutoSelect = True
        Me.uneSB_BETRAG1.iBSFNr = 0
        Me.uneSB_BETRAG1.iBSMerkmal01 = Nothing
        Me.uneSB_BETRAG1.iBSMerkmal02 = Nothing
        Me.uneSB_BETRAG1.iBSPruefStatus = Nothing
        Me.uneSB_BETRAG1.iBSSMOD_ok = False
        Me.uneSB_BETRAG1.Location = New System.Drawing.Point(720, 15)
        Me.uneSB_BETRAG1.MaskInput = "-nnn,nnn,nnn.nn"
        Me.uneSB_BETRAG1.Name = "uneSB_BETRAG1"
        Me.uneSB_BETRAG1.Nullable = True
        Me.uneSB_BETRAG1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneSB_BETRAG1.Size = New System.Drawing.Size(100, 21)
        Me.uneSB_BETRAG1.TabIndex = 1
        Me.uneSB_BETRAG1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uteUSER_AEND
        '
        Me.uteUSER_AEND.iBSAutoSelect = False
        Me.uteUSER_AEND.iBSFNr = 0
        Me.uteUSER_AEND.iBSMerkmal01 = Nothing
        Me.uteUSER_AEND.iBSMerkmal02 = Nothing
        Me.uteUSER_AEND.iBSPruefStatus = Nothing
        Me.uteUSER_AEND.iBSSMOD_ok = False
        Me.uteUSER_AEND.Location = New System.Drawing.Point(657, 126)
        Me.uteUSER_AEND.Name = "uteUSER_AEND"
        Me.uteUSER_AEND.OhneAktivFarbe = True
        Me.uteUSER_AEND.ReadOnly = True
        Me.uteUSER_AEND.Size = New System.Drawing.Size(110, 21)
        Me.uteUSER_AEND.TabIndex = 34
        Me.uteUSER_AEND.TabStop = False
        '
        'IBSLabel26
        '
        Me.TELLERIOLabel26.AutoSize = True
        Me.TELLERIOLabel26.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel26.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel26.Location = New System.Drawing.Point(626, 130)
        Me.TELLERIOLabel26.Name = "IBSLabel26"
        Me.TELLERIOLabel26.Size = New System.Drawing.Size(25, 13)
        Me.TELLERIOLabel26.TabIndex = 33
        Me.TELLERIOLabel26.Text = "von"
        '
        'udteDAT_AEND
        '
        Me.udteDAT_AEND.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.udteDAT_AEND.FormatString = "dd.MM.yyyy HH:mm:ss"
        Me.udteDAT_AEND.iBSAutoSelect = False
        Me.udteDAT_AEND.iBSFNr = 0
        Me.udteDAT_AEND.iBSMerkmal01 = Nothing
        Me.udteDAT_AEND.iBSMerkmal02 = Nothing
        Me.udteDAT_AEND.iBSPruefStatus = Nothing
        Me.udteDAT_AEND.iBSSMOD_ok = False
        Me.udteDAT_AEND.Location = New System.Drawing.Point(493, 126)
        Me.udteDAT_AEND.Name = "udteDAT_AEND"
        Me.udteDAT_AEND.OhneAktivFarbe = True
        Me.udteDAT_AEND.ReadOnly = True
        Me.udteDAT_AEND.Size = New System.Drawing.Size(127, 21)
        Me.udteDAT_AEND.TabIndex = 32
        Me.udteDAT_AEND.TabStop = False
        '
        'IBSLabel27
        '
        Me.TELLERIOLabel27.AutoSize = True
        Me.TELLERIOLabel27.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel27.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel27.Location = New System.Drawing.Point(407, 130)
        Me.TELLERIOLabel27.Name = "IBSLabel27"
        Me.TELLERIOLabel27.Size = New System.Drawing.Size(66, 13)
        Me.TELLERIOLabel27.TabIndex = 31
        Me.TELLERIOLabel27.Text = "geändert am"
        '
        'uteUSER_ANL
        '
        Me.uteUSER_ANL.iBSAutoSelect = False
        Me.uteUSER_ANL.iBSFNr = 0
        Me.uteUSER_ANL.iBSMerkmal01 = Nothing
        Me.uteUSER_ANL.iBSMerkmal02 = Nothing
        Me.uteUSER_ANL.iBSPruefStatus = Nothing
        Me.uteUSER_ANL.iBSSMOD_ok = False
        Me.uteUSER_ANL.Location = New System.Drawing.Point(266, 126)
        Me.uteUSER_ANL.Name = "uteUSER_ANL"
        Me.uteUSER_ANL.OhneAktivFarbe = True
        Me.uteUSER_ANL.ReadOnly = True
        Me.uteUSER_ANL.Size = New System.Drawing.Size(110, 21)
        Me.uteUSER_ANL.TabIndex = 30
        Me.uteUSER_ANL.TabStop = False
        '
        'IBSLabel25
        '
        Me.TELLERIOLabel25.AutoSize = True
        Me.TELLERIOLabel25.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel25.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel25.Location = New System.Drawing.Point(235, 130)
        Me.TELLERIOLabel25.Name = "IBSLabel25"
        Me.TELLERIOLabel25.Size = New System.Drawing.Size(25, 13)
        Me.TELLERIOLabel25.TabIndex = 29
        Me.TELLERIOLabel25.Text = "von"
        '
        'udteDAT_ANL
        '
        Me.udteDAT_ANL.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.udteDAT_ANL.FormatString = "dd.MM.yyyy HH:mm:ss"
        Me.udteDAT_ANL.iBSAutoSelect = False
        Me.udteDAT_ANL.iBSFNr = 0
        Me.udteDAT_ANL.iBSMerkmal01 = Nothing
        Me.udteDAT_ANL.iBSMerkmal02 = Nothing
        Me.udteDAT_ANL.iBSPruefStatus = Nothing
        Me.udteDAT_ANL.iBSSMOD_ok = False
        Me.udteDAT_ANL.Location = New System.Drawing.Point(102, 126)
        Me.udteDAT_ANL.Name = "udteDAT_ANL"
        Me.udteDAT_ANL.OhneAktivFarbe = True
        Me.udteDAT_ANL.ReadOnly = True
        Me.udteDAT_ANL.Size = New System.Drawing.Size(127, 21)
        Me.udteDAT_ANL.TabIndex = 28
        Me.udteDAT_ANL.TabStop = False
        '
        'IBSLabel24
        '
        Me.TELLERIOLabel24.AutoSize = True
        Me.TELLERIOLabel24.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel24.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel24.Location = New System.Drawing.Point(16, 130)
        Me.TELLERIOLabel24.Name = "IBSLabel24"
        Me.TELLERIOLabel24.Size = New System.Drawing.Size(65, 13)
        Me.TELLERIOLabel24.TabIndex = 27
        Me.TELLERIOLabel24.Text = "angelegt am"
        '
        'IBSLabel23
        '
        Me.IBSLabel23.AutoSize = True
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(467, 82)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(62, 13)
        Me.IBSLabel23.TabIndex = 26
        Me.IBSLabel23.Text = "erhalten am"
        '
        'udteSB_ERHALTEN_AM
        '
        Me.udteSB_ERHALTEN_AM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSB_ERHALTEN_AM.FormatString = "dd.MM.yyyy"
        Me.udteSB_ERHALTEN_AM.iBSAutoSelect = True
        Me.udteSB_ERHALTEN_AM.iBSFNr = 0
        Me.udteSB_ERHALTEN_AM.iBSMerkmal01 = Nothing
        Me.udteSB_ERHALTEN_AM.iBSMerkmal02 = Nothing
        Me.udteSB_ERHALTEN_AM.iBSPruefStatus = Nothing
        Me.udteSB_ERHALTEN_AM.iBSSMOD_ok = False
        Me.udteSB_ERHALTEN_AM.Location = New System.Drawing.Point(535, 78)
        Me.udteSB_ERHALTEN_AM.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteSB_ERHALTEN_AM.Name = "udteSB_ERHALTEN_AM"
        Me.udteSB_ERHALTEN_AM.Size = New System.Drawing.Size(85, 21)
        Me.udteSB_ERHALTEN_AM.TabIndex = 5
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(333, 82)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(21, 13)
        Me.IBSLabel19.TabIndex = 24
        Me.IBSLabel19.Text = "am"
        '
        'uteSB_BEANTRAGT_VON
        '
        Appearance53.Image = My.Resources.Resources.user_16
        Appearance53.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance53.ImageVAlign = Infragistics.Win.VAlign.Middle
        Button61.Appearance = Appearance53
        Button61.Key = "ADUSER"
        Button61.Visible = False
        Button61.Width = 25
        Me.uteSB_BEANTRAGT_VON.ButtonsRight.Add(Button61)
        Me.uteSB_BEANTRAGT_VON.iBSAutoSelect = True
        Me.uteSB_BEANTRAGT_VON.iBSFNr = 0
        Me.uteSB_BEANTRAGT_VON.iBSMerkmal01 = Nothing
        Me.uteSB_BEANTRAGT_VON.iBSMerkmal02 = Nothing
        Me.uteSB_BEANTRAGT_VON.iBSPruefStatus = Nothing
        Me.uteSB_BEANTRAGT_VON.iBSSMOD_ok = False
        Me.uteSB_BEANTRAGT_VON.Location = New System.Drawing.Point(102, 78)
        Me.uteSB_BEANTRAGT_VON.MaxLength = 35
        Me.uteSB_BEANTRAGT_VON.Name = "uteSB_BEANTRAGT_VON"
        Me.uteSB_BEANTRAGT_VON.Size = New System.Drawing.Size(213, 21)
        Me.uteSB_BEANTRAGT_VON.TabIndex = 3
        '
        'udteSB_BEANTRAGT_AM
        '
        Me.udteSB_BEANTRAGT_AM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSB_BEANTRAGT_AM.FormatString = "dd.MM.yyyy"
        Me.udteSB_BEANTRAGT_AM.iBSAutoSelect = True
        Me.udteSB_BEANTRAGT_AM.iBSFNr = 0
        Me.udteSB_BEANTRAGT_AM.iBSMerkmal01 = Nothing
        Me.udteSB_BEANTRAGT_AM.iBSMerkmal02 = Nothing
        Me.udteSB_BEANTRAGT_AM.iBSPruefStatus = Nothing
        Me.udteSB_BEANTRAGT_AM.iBSSMOD_ok = False
        Me.udteSB_BEANTRAGT_AM.Location = New System.Drawing.Point(360, 78)
        Me.udteSB_BEANTRAGT_AM.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteSB_BEANTRAGT_AM.Name = "udteSB_BEANTRAGT_AM"
        Me.udteSB_BEANTRAGT_AM.Size = New System.Drawing.Size(85, 21)
        Me.udteSB_BEANTRAGT_AM.TabIndex = 4
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(13, 82)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(73, 13)
        Me.IBSLabel16.TabIndex = 22
        Me.IBSLabel16.Text = "beantragt von"
        '
        'udteSB_DAT_WIEDERVORLAGE
        '
        Me.udteSB_DAT_WIEDERVORLAGE.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSB_DAT_WIEDERVORLAGE.FormatString = "dd.MM.yyyy"
        Me.udteSB_DAT_WIEDERVORLAGE.iBSAutoSelect = True
        Me.udteSB_DAT_WIEDERVORLAGE.iBSFNr = 0
        Me.udteSB_DAT_WIEDERVORLAGE.iBSMerkmal01 = Nothing
        Me.udteSB_DAT_WIEDERVORLAGE.iBSMerkmal02 = Nothing
        Me.udteSB_DAT_WIEDERVORLAGE.iBSPruefStatus = Nothing
        Me.udteSB_DAT_WIEDERVORLAGE.iBSSMOD_ok = False
        Me.udteSB_DAT_WIEDERVORLAGE.Location = New System.Drawing.Point(102, 46)
        Me.udteSB_DAT_WIEDERVORLAGE.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteSB_DAT_WIEDERVORLAGE.Name = "udteSB_DAT_WIEDERVORLAGE"
        Me.udteSB_DAT_WIEDERVORLAGE.Size = New System.Drawing.Size(85, 21)
        Me.udteSB_DAT_WIEDERVORLAGE.TabIndex = 2
        '
        'uteSB_KTEXT
        '
        Me.uteSB_KTEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteSB_KTEXT.iBSAutoSelect = True
        Me.uteSB_KTEXT.iBSFNr = 0
        Me.uteSB_KTEXT.iBSMerkmal01 = Nothing
        Me.uteSB_KTEXT.iBSMerkmal02 = Nothing
        Me.uteSB_KTEXT.iBSPruefStatus = Nothing
        Me.uteSB_KTEXT.iBSSMOD_ok = False
        Me.uteSB_KTEXT.Location = New System.Drawing.Point(102, 15)
        Me.uteSB_KTEXT.MaxLength = 80
        Me.uteSB_KTEXT.Name = "uteSB_KTEXT"
        Me.uteSB_KTEXT.Size = New System.Drawing.Size(518, 21)
        Me.uteSB_KTEXT.TabIndex = 0
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(13, 50)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(76, 13)
        Me.IBSLabel17.TabIndex = 20
        Me.IBSLabel17.Text = "Wiedervorlage"
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(13, 19)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel15.TabIndex = 17
        Me.IBSLabel15.Text = "Kurztext"
        '
        'lblBETRAG1
        '
        Me.lblBETRAG1.AutoSize = True
        Me.lblBETRAG1.iBSMerkmal01 = Nothing
        Me.lblBETRAG1.iBSMerkmal02 = Nothing
        Me.lblBETRAG1.Location = New System.Drawing.Point(641, 19)
        Me.lblBETRAG1.Name = "lblBETRAG1"
        Me.lblBETRAG1.Size = New System.Drawing.Size(44, 13)
        Me.lblBETRAG1.TabIndex = 35
        Me.lblBETRAG1.Text = "Betrag1"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.uteSB_LTEXT)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(953, 152)
        '
        'uteSB_LTEXT
        '
        Me.uteSB_LTEXT.AcceptsReturn = True
        Me.uteSB_LTEXT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteSB_LTEXT.iBSAutoSelect = True
        Me.uteSB_LTEXT.iBSFNr = 0
        Me.uteSB_LTEXT.iBSMerkmal01 = Nothing
        Me.uteSB_LTEXT.iBSMerkmal02 = Nothing
        Me.uteSB_LTEXT.iBSPruefStatus = Nothing
        Me.uteSB_LTEXT.iBSSMOD_ok = False
        Me.uteSB_LTEXT.Location = New System.Drawing.Point(7, 12)
        Me.uteSB_LTEXT.MaxLength = 2000
        Me.uteSB_LTEXT.Multiline = True
        Me.uteSB_LTEXT.Name = "uteSB_LTEXT"
        Me.uteSB_LTEXT.Size = New System.Drawing.Size(939, 100)
        Me.uteSB_LTEXT.TabIndex = 18
        '
        'uteORT
        '
        Me.uteORT.iBSAutoSelect = False
        Me.uteORT.iBSFNr = 0
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.Location = New System.Drawing.Point(783, 3)
        Me.uteORT.Name = "uteORT"
        Me.uteORT.ReadOnly = True
        Me.uteORT.Size = New System.Drawing.Size(180, 21)
        Me.uteORT.TabIndex = 12
        Me.uteORT.TabStop = False
        '
        'utePLZ_STR
        '
        Me.utePLZ_STR.iBSAutoSelect = False
        Me.utePLZ_STR.iBSFNr = 0
        Me.utePLZ_STR.iBSMerkmal01 = Nothing
        Me.utePLZ_STR.iBSMerkmal02 = Nothing
        Me.utePLZ_STR.iBSPruefStatus = Nothing
        Me.utePLZ_STR.iBSSMOD_ok = False
        Me.utePLZ_STR.Location = New System.Drawing.Point(715, 3)
        Me.utePLZ_STR.Name = "utePLZ_STR"
        Me.utePLZ_STR.ReadOnly = True
        Me.utePLZ_STR.Size = New System.Drawing.Size(62, 21)
        Me.utePLZ_STR.TabIndex = 11
        Me.utePLZ_STR.TabStop = False
        '
        'uteSTR
        '
        Me.uteSTR.iBSAutoSelect = False
        Me.uteSTR.iBSFNr = 0
        Me.uteSTR.iBSMerkmal01 = Nothing
        Me.uteSTR.iBSMerkmal02 = Nothing
        Me.uteSTR.iBSPruefStatus = Nothing
        Me.uteSTR.iBSSMOD_ok = False
        Me.uteSTR.Location = New System.Drawing.Point(494, 3)
        Me.uteSTR.Name = "uteSTR"
        Me.uteSTR.ReadOnly = True
        Me.uteSTR.Size = New System.Drawing.Size(160, 21)
        Me.uteSTR.TabIndex = 10
        Me.uteSTR.TabStop = False
        '
        'uteNAME2
        '
        Me.uteNAME2.iBSAutoSelect = False
        Me.uteNAME2.iBSFNr = 0
        Me.uteNAME2.iBSMerkmal01 = Nothing
        Me.uteNAME2.iBSMerkmal02 = Nothing
        Me.uteNAME2.iBSPruefStatus = Nothing
        Me.uteNAME2.iBSSMOD_ok = False
        Me.uteNAME2.Location = New System.Drawing.Point(328, 3)
        Me.uteNAME2.Name = "uteNAME2"
        Me.uteNAME2.ReadOnly = True
        Me.uteNAME2.Size = New System.Drawing.Size(160, 21)
        Me.uteNAME2.TabIndex = 9
        Me.uteNAME2.TabStop = False
        '
        'uneIDENT
        '
        Me.uneIDENT.FormatString = "0"
        Me.uneIDENT.iBSAutoSelect = False
        Me.uneIDENT.iBSFNr = 0
        Me.uneIDENT.iBSMerkmal01 = Nothing
        Me.uneIDENT.iBSMerkmal02 = Nothing
        Me.uneIDENT.iBSPruefStatus = Nothing
        Me.uneIDENT.iBSSMOD_ok = False
        Me.uneIDENT.Location = New System.Drawing.Point(54, 3)
        Me.uneIDENT.MaskInput = "nnnnnnnnnn"
        Me.uneIDENT.MaxValue = 9999999999L
        Me.uneIDENT.MinValue = 0
        Me.uneIDENT.Name = "uneIDENT"
        Me.uneIDENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneIDENT.ReadOnly = True
        Me.uneIDENT.Size = New System.Drawing.Size(82, 21)
        Me.uneIDENT.TabIndex = 8
        Me.uneIDENT.TabStop = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(3, 7)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel8.TabIndex = 7
        Me.IBSLabel8.Text = "Adresse"
        '
        'uteNAME1
        '
        Me.uteNAME1.iBSAutoSelect = False
        Me.uteNAME1.iBSFNr = 0
        Me.uteNAME1.iBSMerkmal01 = Nothing
        Me.uteNAME1.iBSMerkmal02 = Nothing
        Me.uteNAME1.iBSPruefStatus = Nothing
        Me.uteNAME1.iBSSMOD_ok = False
        Me.uteNAME1.Location = New System.Drawing.Point(142, 3)
        Me.uteNAME1.Name = "uteNAME1"
        Me.uteNAME1.ReadOnly = True
        Me.uteNAME1.Size = New System.Drawing.Size(180, 21)
        Me.uteNAME1.TabIndex = 6
        Me.uteNAME1.TabStop = False
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Location = New System.Drawing.Point(3, 534)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 9
        Me.btnNeu.TabStop = False
        Me.btnNeu.Text = "Neuer Satz"
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'utcpAdressen
        '
        Me.utcpAdressen.Controls.Add(Me.ugAdressen)
        Me.utcpAdressen.Controls.Add(Me.lblSuche)
        Me.utcpAdressen.Controls.Add(Me.txtSuchtext)
        Me.utcpAdressen.Controls.Add(Me.btnSpeichern)
        Me.utcpAdressen.Controls.Add(Me.btnEnde)
        Me.utcpAdressen.Location = New System.Drawing.Point(1, 23)
        Me.utcpAdressen.Name = "utcpAdressen"
        Me.utcpAdressen.Size = New System.Drawing.Size(966, 560)
        '
        'ugAdressen
        '
        Me.ugAdressen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAdressen.ContextMenuStrip = Me.cmnFunktionen
        Me.ugAdressen.iBSHilfe_Einsprung = Nothing
        Me.ugAdressen.iBSLayoutVerwalten = True
        Me.ugAdressen.iBSMerkmal01 = Nothing
        Me.ugAdressen.iBSMerkmal02 = Nothing
        Me.ugAdressen.Location = New System.Drawing.Point(3, 3)
        Me.ugAdressen.Name = "ugAdressen"
        Me.ugAdressen.Size = New System.Drawing.Size(960, 522)
        Me.ugAdressen.TabIndex = 0
        '
        'cmnFunktionen
        '
        Me.cmnFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFKTFreistellung, Me.tsmiFKTBescheinigung, Me.ToolStripSeparator1, Me.tsmiFKT_FibuKonten})
        Me.cmnFunktionen.Name = "cmnSonderFunktionen"
        Me.cmnFunktionen.Size = New System.Drawing.Size(288, 76)
        '
        'tsmiFKTFreistellung
        '
        Me.tsmiFKTFreistellung.Name = "tsmiFKTFreistellung"
        Me.tsmiFKTFreistellung.Size = New System.Drawing.Size(287, 22)
        Me.tsmiFKTFreistellung.Text = "Freistellung verwalten"
        '
        'tsmiFKTBescheinigung
        '
        Me.tsmiFKTBescheinigung.Name = "tsmiFKTBescheinigung"
        Me.tsmiFKTBescheinigung.Size = New System.Drawing.Size(287, 22)
        Me.tsmiFKTBescheinigung.Text = "Sonstige Bescheinigungen verwalten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(284, 6)
        '
        'tsmiFKT_FibuKonten
        '
        Me.tsmiFKT_FibuKonten.Name = "tsmiFKT_FibuKonten"
        Me.tsmiFKT_FibuKonten.Size = New System.Drawing.Size(287, 22)
        Me.tsmiFKT_FibuKonten.Text = "alle zugeordneten Fibu-Konten anzeigen"
        '
        'lblSuche
        '
        Me.lblSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSuche.AutoSize = True
        Me.lblSuche.iBSMerkmal01 = Nothing
        Me.lblSuche.iBSMerkmal02 = Nothing
        Me.lblSuche.Location = New System.Drawing.Point(11, 540)
        Me.lblSuche.Name = "lblSuche"
        Me.lblSuche.Size = New System.Drawing.Size(55, 13)
        Me.lblSuche.TabIndex = 11
        Me.lblSuche.Text = "Suchtext: "
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.iBSAutoSelect = False
        Me.txtSuchtext.iBSDisplayFormat = Nothing
        Me.txtSuchtext.iBSFNr = 0
        Me.txtSuchtext.iBSMerkmal01 = Nothing
        Me.txtSuchtext.iBSMerkmal02 = Nothing
        Me.txtSuchtext.iBSPruefStatus = Nothing
        Me.txtSuchtext.iBSSMOD_ok = False
        Me.txtSuchtext.Location = New System.Drawing.Point(72, 536)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(176, 20)
        Me.txtSuchtext.TabIndex = 12
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(878, 534)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 7
        Me.btnSpeichern.Text = "OK"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(797, 534)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 8
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.uteFS_IDENT_ARCHIV)
        Me.UltraTabPageControl1.Controls.Add(Me.lblFS_IDENT_ARCHIV)
        Me.UltraTabPageControl1.Controls.Add(Me.btnArchivZuordnen)
        Me.UltraTabPageControl1.Controls.Add(Me.btnArchivieren)
        Me.UltraTabPageControl1.Controls.Add(Me.uteLKZ)
        Me.UltraTabPageControl1.Controls.Add(Me.grpFS_Firma)
        Me.UltraTabPageControl1.Controls.Add(Me.grpFS_FINANZAMT)
        Me.UltraTabPageControl1.Controls.Add(Me.grpFS_Freibetrag)
        Me.UltraTabPageControl1.Controls.Add(Me.grpFS_Steuerdaten)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.udteFS_GUELTIG_BIS)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.udteFS_GUELTIG_VON)
        Me.UltraTabPageControl1.Controls.Add(Me.uosFS_ART)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.uneFS_LFDNR)
        Me.UltraTabPageControl1.Controls.Add(Me.ugFS)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(966, 560)
        '
        'uteFS_IDENT_ARCHIV
        '
        Me.uteFS_IDENT_ARCHIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteFS_IDENT_ARCHIV.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteFS_IDENT_ARCHIV.iBSAutoSelect = True
        Me.uteFS_IDENT_ARCHIV.iBSFNr = 0
        Me.uteFS_IDENT_ARCHIV.iBSMerkmal01 = Nothing
        Me.uteFS_IDENT_ARCHIV.iBSMerkmal02 = Nothing
        Me.uteFS_IDENT_ARCHIV.iBSPruefStatus = Nothing
        Me.uteFS_IDENT_ARCHIV.iBSSMOD_ok = False
        Me.uteFS_IDENT_ARCHIV.Location = New System.Drawing.Point(776, 345)
        Me.uteFS_IDENT_ARCHIV.MaxLength = 35
        Me.uteFS_IDENT_ARCHIV.Name = "uteFS_IDENT_ARCHIV"
        Me.uteFS_IDENT_ARCHIV.Size = New System.Drawing.Size(177, 21)
        Me.uteFS_IDENT_ARCHIV.TabIndex = 5
        '
        'lblFS_IDENT_ARCHIV
        '
        Me.lblFS_IDENT_ARCHIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFS_IDENT_ARCHIV.AutoSize = True
        Me.lblFS_IDENT_ARCHIV.iBSMerkmal01 = Nothing
        Me.lblFS_IDENT_ARCHIV.iBSMerkmal02 = Nothing
        Me.lblFS_IDENT_ARCHIV.Location = New System.Drawing.Point(739, 349)
        Me.lblFS_IDENT_ARCHIV.Name = "lblFS_IDENT_ARCHIV"
        Me.lblFS_IDENT_ARCHIV.Size = New System.Drawing.Size(31, 13)
        Me.lblFS_IDENT_ARCHIV.TabIndex = 22
        Me.lblFS_IDENT_ARCHIV.Text = "DMS"
        '
        'btnArchivZuordnen
        '
        Me.btnArchivZuordnen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArchivZuordnen.Enabled = False
        Me.btnArchivZuordnen.Location = New System.Drawing.Point(477, 534)
        Me.btnArchivZuordnen.Name = "btnArchivZuordnen"
        Me.btnArchivZuordnen.Size = New System.Drawing.Size(255, 23)
        Me.btnArchivZuordnen.TabIndex = 21
        Me.btnArchivZuordnen.TabStop = False
        Me.btnArchivZuordnen.Text = "Archivierte Freimeldebescheinigung zuordnen"
        Me.btnArchivZuordnen.UseVisualStyleBackColor = True
        '
        'btnArchivieren
        '
        Me.btnArchivieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArchivieren.Enabled = False
        Me.btnArchivieren.Location = New System.Drawing.Point(272, 534)
        Me.btnArchivieren.Name = "btnArchivieren"
        Me.btnArchivieren.Size = New System.Drawing.Size(199, 23)
        Me.btnArchivieren.TabIndex = 20
        Me.btnArchivieren.TabStop = False
        Me.btnArchivieren.Text = "Freimeldebescheinigung archivieren"
        Me.btnArchivieren.UseVisualStyleBackColor = True
        '
        'uteLKZ
        '
        Me.uteLKZ.iBSAutoSelect = False
        Me.uteLKZ.iBSFNr = 0
        Me.uteLKZ.iBSMerkmal01 = Nothing
        Me.uteLKZ.iBSMerkmal02 = Nothing
        Me.uteLKZ.iBSPruefStatus = Nothing
        Me.uteLKZ.iBSSMOD_ok = False
        Me.uteLKZ.Location = New System.Drawing.Point(660, 3)
        Me.uteLKZ.Name = "uteLKZ"
        Me.uteLKZ.ReadOnly = True
        Me.uteLKZ.Size = New System.Drawing.Size(49, 21)
        Me.uteLKZ.TabIndex = 13
        Me.uteLKZ.TabStop = False
        '
        'grpFS_Firma
        '
        Me.grpFS_Firma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpFS_Firma.Controls.Add(Me.ucboFS_FIRMA)
        Me.grpFS_Firma.Location = New System.Drawing.Point(3, 472)
        Me.grpFS_Firma.Name = "grpFS_Firma"
        Me.grpFS_Firma.Size = New System.Drawing.Size(319, 56)
        Me.grpFS_Firma.TabIndex = 7
        Me.grpFS_Firma.TabStop = False
        Me.grpFS_Firma.Text = "gültig für Firma"
        '
        'ucboFS_FIRMA
        '
        Me.ucboFS_FIRMA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboFS_FIRMA.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFS_FIRMA.iBSMerkmal01 = Nothing
        Me.ucboFS_FIRMA.iBSMerkmal02 = Nothing
        Me.ucboFS_FIRMA.Location = New System.Drawing.Point(16, 19)
        Me.ucboFS_FIRMA.Name = "ucboFS_FIRMA"
        Me.ucboFS_FIRMA.Size = New System.Drawing.Size(282, 22)
        Me.ucboFS_FIRMA.TabIndex = 0
        '
        'grpFS_FINANZAMT
        '
        Me.grpFS_FINANZAMT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpFS_FINANZAMT.Controls.Add(Me.uteFS_T_FIN_NR)
        Me.grpFS_FINANZAMT.Controls.Add(Me.uneFS_FIN_NR)
        Me.grpFS_FINANZAMT.Controls.Add(Me.ucboFS_BUNDESLAND)
        Me.grpFS_FINANZAMT.Location = New System.Drawing.Point(3, 376)
        Me.grpFS_FINANZAMT.Name = "grpFS_FINANZAMT"
        Me.grpFS_FINANZAMT.Size = New System.Drawing.Size(319, 90)
        Me.grpFS_FINANZAMT.TabIndex = 6
        Me.grpFS_FINANZAMT.TabStop = False
        Me.grpFS_FINANZAMT.Text = "Finanzamt"
        '
        'uteFS_T_FIN_NR
        '
        Me.uteFS_T_FIN_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFS_T_FIN_NR.iBSAutoSelect = False
        Me.uteFS_T_FIN_NR.iBSFNr = 0
        Me.uteFS_T_FIN_NR.iBSMerkmal01 = Nothing
        Me.uteFS_T_FIN_NR.iBSMerkmal02 = Nothing
        Me.uteFS_T_FIN_NR.iBSPruefStatus = Nothing
        Me.uteFS_T_FIN_NR.iBSSMOD_ok = False
        Me.uteFS_T_FIN_NR.Location = New System.Drawing.Point(78, 19)
        Me.uteFS_T_FIN_NR.Name = "uteFS_T_FIN_NR"
        Me.uteFS_T_FIN_NR.ReadOnly = True
        Me.uteFS_T_FIN_NR.Size = New System.Drawing.Size(220, 21)
        Me.uteFS_T_FIN_NR.TabIndex = 14
        Me.uteFS_T_FIN_NR.TabStop = False
        '
        'uneFS_FIN_NR
        '
        Me.uneFS_FIN_NR.FormatString = "0"
        Me.uneFS_FIN_NR.iBSAutoSelect = True
        Me.uneFS_FIN_NR.iBSFNr = 0
        Me.uneFS_FIN_NR.iBSMerkmal01 = Nothing
        Me.uneFS_FIN_NR.iBSMerkmal02 = Nothing
        Me.uneFS_FIN_NR.iBSPruefStatus = Nothing
        Me.uneFS_FIN_NR.iBSSMOD_ok = False
        Me.uneFS_FIN_NR.Location = New System.Drawing.Point(16, 19)
        Me.uneFS_FIN_NR.MaskInput = "nnnn"
        Me.uneFS_FIN_NR.MaxValue = 9999
        Me.uneFS_FIN_NR.MinValue = 0
        Me.uneFS_FIN_NR.Name = "uneFS_FIN_NR"
        Me.uneFS_FIN_NR.Nullable = True
        Me.uneFS_FIN_NR.Size = New System.Drawing.Size(56, 21)
        Me.uneFS_FIN_NR.TabIndex = 0
        '
        'ucboFS_BUNDESLAND
        '
        Me.ucboFS_BUNDESLAND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboFS_BUNDESLAND.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFS_BUNDESLAND.iBSMerkmal01 = Nothing
        Me.ucboFS_BUNDESLAND.iBSMerkmal02 = Nothing
        Me.ucboFS_BUNDESLAND.Location = New System.Drawing.Point(78, 51)
        Me.ucboFS_BUNDESLAND.Name = "ucboFS_BUNDESLAND"
        Me.ucboFS_BUNDESLAND.Size = New System.Drawing.Size(220, 22)
        Me.ucboFS_BUNDESLAND.TabIndex = 1
        '
        'grpFS_Freibetrag
        '
        Me.grpFS_Freibetrag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFS_Freibetrag.Controls.Add(Me.IBSLabel12)
        Me.grpFS_Freibetrag.Controls.Add(Me.uneAB_STEUER)
        Me.grpFS_Freibetrag.Controls.Add(Me.uneZ_BETRAG)
        Me.grpFS_Freibetrag.Controls.Add(Me.IBSLabel11)
        Me.grpFS_Freibetrag.Controls.Add(Me.IBSLabel5)
        Me.grpFS_Freibetrag.Controls.Add(Me.uneR_BETRAG)
        Me.grpFS_Freibetrag.Controls.Add(Me.ucboFS_FREIBETRAG)
        Me.grpFS_Freibetrag.Location = New System.Drawing.Point(742, 376)
        Me.grpFS_Freibetrag.Name = "grpFS_Freibetrag"
        Me.grpFS_Freibetrag.Size = New System.Drawing.Size(221, 152)
        Me.grpFS_Freibetrag.TabIndex = 9
        Me.grpFS_Freibetrag.TabStop = False
        Me.grpFS_Freibetrag.Text = "Freibetrag"
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(19, 127)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(54, 13)
        Me.IBSLabel12.TabIndex = 21
        Me.IBSLabel12.Text = "Ab-Steuer"
        '
        'uneAB_STEUER
        '
        Me.uneAB_STEUER.FormatString = "N2"
        Me.uneAB_STEUER.iBSAutoSelect = False
        Me.uneAB_STEUER.iBSFNr = 0
        Me.uneAB_STEUER.iBSMerkmal01 = Nothing
        Me.uneAB_STEUER.iBSMerkmal02 = Nothing
        Me.uneAB_STEUER.iBSPruefStatus = Nothing
        Me.uneAB_STEUER.iBSSMOD_ok = False
        Me.uneAB_STEUER.Location = New System.Drawing.Point(98, 123)
        Me.uneAB_STEUER.MaskInput = "{double:9.2}"
        Me.uneAB_STEUER.Name = "uneAB_STEUER"
        Me.uneAB_STEUER.Nullable = True
        Me.uneAB_STEUER.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAB_STEUER.ReadOnly = True
        Me.uneAB_STEUER.Size = New System.Drawing.Size(100, 21)
        Me.uneAB_STEUER.TabIndex = 20
        Me.uneAB_STEUER.TabStop = False
        '
        'uneZ_BETRAG
        '
        Me.uneZ_BETRAG.FormatString = "N2"
        Me.uneZ_BETRAG.iBSAutoSelect = False
        Me.uneZ_BETRAG.iBSFNr = 0
        Me.uneZ_BETRAG.iBSMerkmal01 = Nothing
        Me.uneZ_BETRAG.iBSMerkmal02 = Nothing
        Me.uneZ_BETRAG.iBSPruefStatus = Nothing
        Me.uneZ_BETRAG.iBSSMOD_ok = False
        Me.uneZ_BETRAG.Location = New System.Drawing.Point(98, 96)
        Me.uneZ_BETRAG.MaskInput = "{double:9.2}"
        Me.uneZ_BETRAG.Name = "uneZ_BETRAG"
        Me.uneZ_BETRAG.Nullable = True
        Me.uneZ_BETRAG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneZ_BETRAG.ReadOnly = True
        Me.uneZ_BETRAG.Size = New System.Drawing.Size(100, 21)
        Me.uneZ_BETRAG.TabIndex = 19
        Me.uneZ_BETRAG.TabStop = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(19, 100)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(46, 13)
        Me.IBSLabel11.TabIndex = 18
        Me.IBSLabel11.Text = "Zahlung"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(19, 73)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(57, 13)
        Me.IBSLabel5.TabIndex = 17
        Me.IBSLabel5.Text = "Rechnung"
        '
        'uneR_BETRAG
        '
        Me.uneR_BETRAG.FormatString = "N2"
        Me.uneR_BETRAG.iBSAutoSelect = False
        Me.uneR_BETRAG.iBSFNr = 0
        Me.uneR_BETRAG.iBSMerkmal01 = Nothing
        Me.uneR_BETRAG.iBSMerkmal02 = Nothing
        Me.uneR_BETRAG.iBSPruefStatus = Nothing
        Me.uneR_BETRAG.iBSSMOD_ok = False
        Me.uneR_BETRAG.Location = New System.Drawing.Point(98, 69)
        Me.uneR_BETRAG.MaskInput = "{double:9.2}"
        Me.uneR_BETRAG.Name = "uneR_BETRAG"
        Me.uneR_BETRAG.Nullable = True
        Me.uneR_BETRAG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneR_BETRAG.ReadOnly = True
        Me.uneR_BETRAG.Size = New System.Drawing.Size(100, 21)
        Me.uneR_BETRAG.TabIndex = 1
        Me.uneR_BETRAG.TabStop = False
        '
        'ucboFS_FREIBETRAG
        '
        Me.ucboFS_FREIBETRAG.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFS_FREIBETRAG.iBSMerkmal01 = Nothing
        Me.ucboFS_FREIBETRAG.iBSMerkmal02 = Nothing
        Me.ucboFS_FREIBETRAG.Location = New System.Drawing.Point(22, 23)
        Me.ucboFS_FREIBETRAG.Name = "ucboFS_FREIBETRAG"
        Me.ucboFS_FREIBETRAG.Size = New System.Drawing.Size(176, 22)
        Me.ucboFS_FREIBETRAG.TabIndex = 0
        '
        'grpFS_Steuerdaten
        '
        Me.grpFS_Steuerdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpFS_Steuerdaten.Controls.Add(Me.btnEIBE)
        Me.grpFS_Steuerdaten.Controls.Add(Me.uteFS_SICHERHEITS_NR)
        Me.grpFS_Steuerdaten.Controls.Add(Me.IBSLabel6)
        Me.grpFS_Steuerdaten.Controls.Add(Me.IBSLabel7)
        Me.grpFS_Steuerdaten.Controls.Add(Me.uteFS_STEUER_NR)
        Me.grpFS_Steuerdaten.Location = New System.Drawing.Point(328, 376)
        Me.grpFS_Steuerdaten.Name = "grpFS_Steuerdaten"
        Me.grpFS_Steuerdaten.Size = New System.Drawing.Size(407, 152)
        Me.grpFS_Steuerdaten.TabIndex = 8
        Me.grpFS_Steuerdaten.TabStop = False
        Me.grpFS_Steuerdaten.Text = "Steuerdaten"
        '
        'btnEIBE
        '
        Me.btnEIBE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEIBE.Image = My.Resources.Resources.web_16
        Me.btnEIBE.Location = New System.Drawing.Point(347, 19)
        Me.btnEIBE.Name = "btnEIBE"
        Me.btnEIBE.Size = New System.Drawing.Size(48, 48)
        Me.btnEIBE.TabIndex = 19
        Me.btnEIBE.TabStop = False
        Me.btnEIBE.UseVisualStyleBackColor = True
        '
        'uteFS_SICHERHEITS_NR
        '
        Me.uteFS_SICHERHEITS_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFS_SICHERHEITS_NR.iBSAutoSelect = True
        Me.uteFS_SICHERHEITS_NR.iBSFNr = 0
        Me.uteFS_SICHERHEITS_NR.iBSMerkmal01 = Nothing
        Me.uteFS_SICHERHEITS_NR.iBSMerkmal02 = Nothing
        Me.uteFS_SICHERHEITS_NR.iBSPruefStatus = Nothing
        Me.uteFS_SICHERHEITS_NR.iBSSMOD_ok = False
        Me.uteFS_SICHERHEITS_NR.Location = New System.Drawing.Point(98, 46)
        Me.uteFS_SICHERHEITS_NR.MaxLength = 12
        Me.uteFS_SICHERHEITS_NR.Name = "uteFS_SICHERHEITS_NR"
        Me.uteFS_SICHERHEITS_NR.Size = New System.Drawing.Size(235, 21)
        Me.uteFS_SICHERHEITS_NR.TabIndex = 1
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(16, 23)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel6.TabIndex = 15
        Me.IBSLabel6.Text = "Steuer-Nr."
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(16, 50)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(76, 13)
        Me.IBSLabel7.TabIndex = 17
        Me.IBSLabel7.Text = "Sicherheits-Nr."
        '
        'uteFS_STEUER_NR
        '
        Me.uteFS_STEUER_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFS_STEUER_NR.iBSAutoSelect = True
        Me.uteFS_STEUER_NR.iBSFNr = 0
        Me.uteFS_STEUER_NR.iBSMerkmal01 = Nothing
        Me.uteFS_STEUER_NR.iBSMerkmal02 = Nothing
        Me.uteFS_STEUER_NR.iBSPruefStatus = Nothing
        Me.uteFS_STEUER_NR.iBSSMOD_ok = False
        Me.uteFS_STEUER_NR.Location = New System.Drawing.Point(98, 19)
        Me.uteFS_STEUER_NR.MaxLength = 15
        Me.uteFS_STEUER_NR.Name = "uteFS_STEUER_NR"
        Me.uteFS_STEUER_NR.Size = New System.Drawing.Size(235, 21)
        Me.uteFS_STEUER_NR.TabIndex = 0
        '
        'IBSLabel4
        '
        Me.IBSLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(601, 349)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel4.TabIndex = 11
        Me.IBSLabel4.Text = "bis"
        '
        'udteFS_GUELTIG_BIS
        '
        Me.udteFS_GUELTIG_BIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteFS_GUELTIG_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteFS_GUELTIG_BIS.FormatString = "dd.MM.yyyy"
        Me.udteFS_GUELTIG_BIS.iBSAutoSelect = True
        Me.udteFS_GUELTIG_BIS.iBSFNr = 0
        Me.udteFS_GUELTIG_BIS.iBSMerkmal01 = Nothing
        Me.udteFS_GUELTIG_BIS.iBSMerkmal02 = Nothing
        Me.udteFS_GUELTIG_BIS.iBSPruefStatus = Nothing
        Me.udteFS_GUELTIG_BIS.iBSSMOD_ok = False
        Me.udteFS_GUELTIG_BIS.Location = New System.Drawing.Point(627, 345)
        Me.udteFS_GUELTIG_BIS.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteFS_GUELTIG_BIS.Name = "udteFS_GUELTIG_BIS"
        Me.udteFS_GUELTIG_BIS.Size = New System.Drawing.Size(85, 21)
        Me.udteFS_GUELTIG_BIS.TabIndex = 4
        '
        'IBSLabel3
        '
        Me.IBSLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(451, 349)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel3.TabIndex = 9
        Me.IBSLabel3.Text = "gültig von"
        '
        'udteFS_GUELTIG_VON
        '
        Me.udteFS_GUELTIG_VON.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteFS_GUELTIG_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteFS_GUELTIG_VON.FormatString = "dd.MM.yyyy"
        Me.udteFS_GUELTIG_VON.iBSAutoSelect = True
        Me.udteFS_GUELTIG_VON.iBSFNr = 0
        Me.udteFS_GUELTIG_VON.iBSMerkmal01 = Nothing
        Me.udteFS_GUELTIG_VON.iBSMerkmal02 = Nothing
        Me.udteFS_GUELTIG_VON.iBSPruefStatus = Nothing
        Me.udteFS_GUELTIG_VON.iBSSMOD_ok = False
        Me.udteFS_GUELTIG_VON.Location = New System.Drawing.Point(510, 345)
        Me.udteFS_GUELTIG_VON.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteFS_GUELTIG_VON.Name = "udteFS_GUELTIG_VON"
        Me.udteFS_GUELTIG_VON.Size = New System.Drawing.Size(85, 21)
        Me.udteFS_GUELTIG_VON.TabIndex = 3
        '
        'uosFS_ART
        '
        Me.uosFS_ART.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uosFS_ART.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosFS_ART.iBSHilfe_Einsprung = Nothing
        Me.uosFS_ART.iBSMerkmal01 = Nothing
        Me.uosFS_ART.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "J"
        ValueListItem1.DisplayText = "Freistellung"
        ValueListItem2.DataValue = "N"
        ValueListItem2.DisplayText = "keine Freistellung"
        Me.uosFS_ART.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosFS_ART.ItemSpacingHorizontal = 20
        Me.uosFS_ART.ItemSpacingVertical = 5
        Me.uosFS_ART.Location = New System.Drawing.Point(166, 345)
        Me.uosFS_ART.Name = "uosFS_ART"
        Me.uosFS_ART.Size = New System.Drawing.Size(254, 21)
        Me.uosFS_ART.TabIndex = 2
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 349)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "lfd.Nr."
        '
        'uneFS_LFDNR
        '
        Me.uneFS_LFDNR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uneFS_LFDNR.FormatString = "0"
        Me.uneFS_LFDNR.iBSAutoSelect = False
        Me.uneFS_LFDNR.iBSFNr = 0
        Me.uneFS_LFDNR.iBSMerkmal01 = Nothing
        Me.uneFS_LFDNR.iBSMerkmal02 = Nothing
        Me.uneFS_LFDNR.iBSPruefStatus = Nothing
        Me.uneFS_LFDNR.iBSSMOD_ok = False
        Me.uneFS_LFDNR.Location = New System.Drawing.Point(65, 345)
        Me.uneFS_LFDNR.MaskInput = "nnnn"
        Me.uneFS_LFDNR.MaxValue = 9999
        Me.uneFS_LFDNR.MinValue = 0
        Me.uneFS_LFDNR.Name = "uneFS_LFDNR"
        Me.uneFS_LFDNR.Nullable = True
        Me.uneFS_LFDNR.OhneAktivFarbe = True
        Me.uneFS_LFDNR.ReadOnly = True
        Me.uneFS_LFDNR.Size = New System.Drawing.Size(56, 21)
        Me.uneFS_LFDNR.TabIndex = 1
        Me.uneFS_LFDNR.TabStop = False
        '
        'ugFS
        '
        Me.ugFS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugFS.iBSHilfe_Einsprung = Nothing
        Me.ugFS.iBSMerkmal01 = Nothing
        Me.ugFS.iBSMerkmal02 = Nothing
        Me.ugFS.Location = New System.Drawing.Point(3, 30)
        Me.ugFS.Name = "ugFS"
        Me.ugFS.Size = New System.Drawing.Size(960, 309)
        Me.ugFS.TabIndex = 0
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.uchkFSExcel)
        Me.UltraTabPageControl8.Controls.Add(Me.uosFSdrucken)
        Me.UltraTabPageControl8.Controls.Add(Me.btnFSdrucken)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(966, 560)
        '
        'uchkFSExcel
        '
        Me.uchkFSExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkFSExcel.iBSMerkmal01 = Nothing
        Me.uchkFSExcel.iBSMerkmal02 = Nothing
        Me.uchkFSExcel.Location = New System.Drawing.Point(84, 536)
        Me.uchkFSExcel.Name = "uchkFSExcel"
        Me.uchkFSExcel.Size = New System.Drawing.Size(82, 20)
        Me.uchkFSExcel.TabIndex = 44
        Me.uchkFSExcel.TabStop = False
        Me.uchkFSExcel.Text = "in Excel"
        '
        'uosFSdrucken
        '
        Me.uosFSdrucken.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uosFSdrucken.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosFSdrucken.iBSHilfe_Einsprung = Nothing
        Me.uosFSdrucken.iBSMerkmal01 = Nothing
        Me.uosFSdrucken.iBSMerkmal02 = Nothing
        ValueListItem3.DataValue = "PERSKTO"
        ValueListItem3.DisplayText = "Personenkonten der aktuellen Firma mit letzter Freistellung"
        Me.uosFSdrucken.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3})
        Me.uosFSdrucken.ItemSpacingVertical = 10
        Me.uosFSdrucken.Location = New System.Drawing.Point(21, 22)
        Me.uosFSdrucken.Name = "uosFSdrucken"
        Me.uosFSdrucken.Size = New System.Drawing.Size(932, 25)
        Me.uosFSdrucken.TabIndex = 12
        '
        'btnFSdrucken
        '
        Me.btnFSdrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFSdrucken.Location = New System.Drawing.Point(3, 533)
        Me.btnFSdrucken.Name = "btnFSdrucken"
        Me.btnFSdrucken.Size = New System.Drawing.Size(75, 24)
        Me.btnFSdrucken.TabIndex = 11
        Me.btnFSdrucken.Text = "Drucken"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel20)
        Me.UltraTabPageControl3.Controls.Add(Me.udteUST1TG_GUELTIG_BIS)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel21)
        Me.UltraTabPageControl3.Controls.Add(Me.udteUST1TG_GUELTIG_VON)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel22)
        Me.UltraTabPageControl3.Controls.Add(Me.uneUST1TG_LFDNR)
        Me.UltraTabPageControl3.Controls.Add(Me.ugUST1TG)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(966, 560)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uteUST1TG_T_FIN_NR)
        Me.GroupBox2.Controls.Add(Me.uneUST1TG_FIN_NR)
        Me.GroupBox2.Controls.Add(Me.ucboUST1TG_BUNDESLAND)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 377)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(319, 151)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Finanzamt"
        '
        'uteUST1TG_T_FIN_NR
        '
        Me.uteUST1TG_T_FIN_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteUST1TG_T_FIN_NR.iBSAutoSelect = False
        Me.uteUST1TG_T_FIN_NR.iBSFNr = 0
        Me.uteUST1TG_T_FIN_NR.iBSMerkmal01 = Nothing
        Me.uteUST1TG_T_FIN_NR.iBSMerkmal02 = Nothing
        Me.uteUST1TG_T_FIN_NR.iBSPruefStatus = Nothing
        Me.uteUST1TG_T_FIN_NR.iBSSMOD_ok = False
        Me.uteUST1TG_T_FIN_NR.Location = New System.Drawing.Point(78, 19)
        Me.uteUST1TG_T_FIN_NR.Name = "uteUST1TG_T_FIN_NR"
        Me.uteUST1TG_T_FIN_NR.ReadOnly = True
        Me.uteUST1TG_T_FIN_NR.Size = New System.Drawing.Size(220, 21)
        Me.uteUST1TG_T_FIN_NR.TabIndex = 14
        Me.uteUST1TG_T_FIN_NR.TabStop = False
        '
        'uneUST1TG_FIN_NR
        '
        Me.uneUST1TG_FIN_NR.FormatString = "0"
        Me.uneUST1TG_FIN_NR.iBSAutoSelect = True
        Me.uneUST1TG_FIN_NR.iBSFNr = 0
        Me.uneUST1TG_FIN_NR.iBSMerkmal01 = Nothing
        Me.uneUST1TG_FIN_NR.iBSMerkmal02 = Nothing
        Me.uneUST1TG_FIN_NR.iBSPruefStatus = Nothing
        Me.uneUST1TG_FIN_NR.iBSSMOD_ok = False
        Me.uneUST1TG_FIN_NR.Location = New System.Drawing.Point(16, 19)
        Me.uneUST1TG_FIN_NR.MaskInput = "nnnn"
        Me.uneUST1TG_FIN_NR.MaxValue = 9999
        Me.uneUST1TG_FIN_NR.MinValue = 0
        Me.uneUST1TG_FIN_NR.Name = "uneUST1TG_FIN_NR"
        Me.uneUST1TG_FIN_NR.Nullable = True
        Me.uneUST1TG_FIN_NR.Size = New System.Drawing.Size(56, 21)
        Me.uneUST1TG_FIN_NR.TabIndex = 0
        '
        'ucboUST1TG_BUNDESLAND
        '
        Me.ucboUST1TG_BUNDESLAND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboUST1TG_BUNDESLAND.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboUST1TG_BUNDESLAND.iBSMerkmal01 = Nothing
        Me.ucboUST1TG_BUNDESLAND.iBSMerkmal02 = Nothing
        Me.ucboUST1TG_BUNDESLAND.Location = New System.Drawing.Point(78, 51)
        Me.ucboUST1TG_BUNDESLAND.Name = "ucboUST1TG_BUNDESLAND"
        Me.ucboUST1TG_BUNDESLAND.Size = New System.Drawing.Size(220, 22)
        Me.ucboUST1TG_BUNDESLAND.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.IBSLabel18)
        Me.GroupBox3.Controls.Add(Me.uteUST1TG_STEUER_NR)
        Me.GroupBox3.Location = New System.Drawing.Point(328, 377)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(635, 152)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Steuerdaten"
        '
        'IBSLabel18
        '
        Me.IBSLabel18.AutoSize = True
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(16, 23)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel18.TabIndex = 15
        Me.IBSLabel18.Text = "Steuer-Nr."
        '
        'uteUST1TG_STEUER_NR
        '
        Me.uteUST1TG_STEUER_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteUST1TG_STEUER_NR.iBSAutoSelect = True
        Me.uteUST1TG_STEUER_NR.iBSFNr = 0
        Me.uteUST1TG_STEUER_NR.iBSMerkmal01 = Nothing
        Me.uteUST1TG_STEUER_NR.iBSMerkmal02 = Nothing
        Me.uteUST1TG_STEUER_NR.iBSPruefStatus = Nothing
        Me.uteUST1TG_STEUER_NR.iBSSMOD_ok = False
        Me.uteUST1TG_STEUER_NR.Location = New System.Drawing.Point(98, 19)
        Me.uteUST1TG_STEUER_NR.MaxLength = 15
        Me.uteUST1TG_STEUER_NR.Name = "uteUST1TG_STEUER_NR"
        Me.uteUST1TG_STEUER_NR.Size = New System.Drawing.Size(235, 21)
        Me.uteUST1TG_STEUER_NR.TabIndex = 0
        '
        'IBSLabel20
        '
        Me.IBSLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(624, 350)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel20.TabIndex = 22
        Me.IBSLabel20.Text = "bis"
        '
        'udteUST1TG_GUELTIG_BIS
        '
        Me.udteUST1TG_GUELTIG_BIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteUST1TG_GUELTIG_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteUST1TG_GUELTIG_BIS.FormatString = "dd.MM.yyyy"
        Me.udteUST1TG_GUELTIG_BIS.iBSAutoSelect = True
        Me.udteUST1TG_GUELTIG_BIS.iBSFNr = 0
        Me.udteUST1TG_GUELTIG_BIS.iBSMerkmal01 = Nothing
        Me.udteUST1TG_GUELTIG_BIS.iBSMerkmal02 = Nothing
        Me.udteUST1TG_GUELTIG_BIS.iBSPruefStatus = Nothing
        Me.udteUST1TG_GUELTIG_BIS.iBSSMOD_ok = False
        Me.udteUST1TG_GUELTIG_BIS.Location = New System.Drawing.Point(650, 346)
        Me.udteUST1TG_GUELTIG_BIS.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteUST1TG_GUELTIG_BIS.Name = "udteUST1TG_GUELTIG_BIS"
        Me.udteUST1TG_GUELTIG_BIS.Size = New System.Drawing.Size(85, 21)
        Me.udteUST1TG_GUELTIG_BIS.TabIndex = 16
        '
        'IBSLabel21
        '
        Me.IBSLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(474, 350)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel21.TabIndex = 21
        Me.IBSLabel21.Text = "gültig von"
        '
        'udteUST1TG_GUELTIG_VON
        '
        Me.udteUST1TG_GUELTIG_VON.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteUST1TG_GUELTIG_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteUST1TG_GUELTIG_VON.FormatString = "dd.MM.yyyy"
        Me.udteUST1TG_GUELTIG_VON.iBSAutoSelect = True
        Me.udteUST1TG_GUELTIG_VON.iBSFNr = 0
        Me.udteUST1TG_GUELTIG_VON.iBSMerkmal01 = Nothing
        Me.udteUST1TG_GUELTIG_VON.iBSMerkmal02 = Nothing
        Me.udteUST1TG_GUELTIG_VON.iBSPruefStatus = Nothing
        Me.udteUST1TG_GUELTIG_VON.iBSSMOD_ok = False
        Me.udteUST1TG_GUELTIG_VON.Location = New System.Drawing.Point(533, 346)
        Me.udteUST1TG_GUELTIG_VON.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteUST1TG_GUELTIG_VON.Name = "udteUST1TG_GUELTIG_VON"
        Me.udteUST1TG_GUELTIG_VON.Size = New System.Drawing.Size(85, 21)
        Me.udteUST1TG_GUELTIG_VON.TabIndex = 14
        '
        'IBSLabel22
        '
        Me.IBSLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel22.AutoSize = True
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(3, 350)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel22.TabIndex = 18
        Me.IBSLabel22.Text = "lfd.Nr."
        '
        'uneUST1TG_LFDNR
        '
        Me.uneUST1TG_LFDNR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uneUST1TG_LFDNR.FormatString = "0"
        Me.uneUST1TG_LFDNR.iBSAutoSelect = False
        Me.uneUST1TG_LFDNR.iBSFNr = 0
        Me.uneUST1TG_LFDNR.iBSMerkmal01 = Nothing
        Me.uneUST1TG_LFDNR.iBSMerkmal02 = Nothing
        Me.uneUST1TG_LFDNR.iBSPruefStatus = Nothing
        Me.uneUST1TG_LFDNR.iBSSMOD_ok = False
        Me.uneUST1TG_LFDNR.Location = New System.Drawing.Point(65, 346)
        Me.uneUST1TG_LFDNR.MaskInput = "nnnn"
        Me.uneUST1TG_LFDNR.MaxValue = 9999
        Me.uneUST1TG_LFDNR.MinValue = 0
        Me.uneUST1TG_LFDNR.Name = "uneUST1TG_LFDNR"
        Me.uneUST1TG_LFDNR.Nullable = True
        Me.uneUST1TG_LFDNR.OhneAktivFarbe = True
        Me.uneUST1TG_LFDNR.ReadOnly = True
        Me.uneUST1TG_LFDNR.Size = New System.Drawing.Size(56, 21)
        Me.uneUST1TG_LFDNR.TabIndex = 17
        Me.uneUST1TG_LFDNR.TabStop = False
        '
        'ugUST1TG
        '
        Me.ugUST1TG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugUST1TG.iBSHilfe_Einsprung = Nothing
        Me.ugUST1TG.iBSMerkmal01 = Nothing
        Me.ugUST1TG.iBSMerkmal02 = Nothing
        Me.ugUST1TG.Location = New System.Drawing.Point(3, 31)
        Me.ugUST1TG.Name = "ugUST1TG"
        Me.ugUST1TG.Size = New System.Drawing.Size(960, 309)
        Me.ugUST1TG.TabIndex = 15
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Enabled = False
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(966, 560)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.uteSB_IDENT_ARCHIV)
        Me.UltraTabPageControl2.Controls.Add(Me.lblSB_IDENT_ARCHIV)
        Me.UltraTabPageControl2.Controls.Add(Me.btnArchivierenSB)
        Me.UltraTabPageControl2.Controls.Add(Me.btnArchivZuordnenSB)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel13)
        Me.UltraTabPageControl2.Controls.Add(Me.utcSB)
        Me.UltraTabPageControl2.Controls.Add(Me.udteSB_GUELTIG_BIS)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel14)
        Me.UltraTabPageControl2.Controls.Add(Me.ugSB)
        Me.UltraTabPageControl2.Controls.Add(Me.udteSB_GUELTIG_VON)
        Me.UltraTabPageControl2.Controls.Add(Me.ucboSB_ART)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl2.Controls.Add(Me.uneSB_LFDNR)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(966, 560)
        '
        'uteSB_IDENT_ARCHIV
        '
        Me.uteSB_IDENT_ARCHIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteSB_IDENT_ARCHIV.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteSB_IDENT_ARCHIV.iBSAutoSelect = True
        Me.uteSB_IDENT_ARCHIV.iBSFNr = 0
        Me.uteSB_IDENT_ARCHIV.iBSMerkmal01 = Nothing
        Me.uteSB_IDENT_ARCHIV.iBSMerkmal02 = Nothing
        Me.uteSB_IDENT_ARCHIV.iBSPruefStatus = Nothing
        Me.uteSB_IDENT_ARCHIV.iBSSMOD_ok = False
        Me.uteSB_IDENT_ARCHIV.Location = New System.Drawing.Point(760, 322)
        Me.uteSB_IDENT_ARCHIV.MaxLength = 35
        Me.uteSB_IDENT_ARCHIV.Name = "uteSB_IDENT_ARCHIV"
        Me.uteSB_IDENT_ARCHIV.Size = New System.Drawing.Size(177, 21)
        Me.uteSB_IDENT_ARCHIV.TabIndex = 5
        '
        'lblSB_IDENT_ARCHIV
        '
        Me.lblSB_IDENT_ARCHIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSB_IDENT_ARCHIV.AutoSize = True
        Me.lblSB_IDENT_ARCHIV.iBSMerkmal01 = Nothing
        Me.lblSB_IDENT_ARCHIV.iBSMerkmal02 = Nothing
        Me.lblSB_IDENT_ARCHIV.Location = New System.Drawing.Point(723, 326)
        Me.lblSB_IDENT_ARCHIV.Name = "lblSB_IDENT_ARCHIV"
        Me.lblSB_IDENT_ARCHIV.Size = New System.Drawing.Size(31, 13)
        Me.lblSB_IDENT_ARCHIV.TabIndex = 25
        Me.lblSB_IDENT_ARCHIV.Text = "DMS"
        '
        'btnArchivierenSB
        '
        Me.btnArchivierenSB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArchivierenSB.Enabled = False
        Me.btnArchivierenSB.Location = New System.Drawing.Point(245, 534)
        Me.btnArchivierenSB.Name = "btnArchivierenSB"
        Me.btnArchivierenSB.Size = New System.Drawing.Size(210, 23)
        Me.btnArchivierenSB.TabIndex = 23
        Me.btnArchivierenSB.TabStop = False
        Me.btnArchivierenSB.Text = "Sonstige Bescheinigung archivieren"
        Me.btnArchivierenSB.UseVisualStyleBackColor = True
        '
        'btnArchivZuordnenSB
        '
        Me.btnArchivZuordnenSB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArchivZuordnenSB.Enabled = False
        Me.btnArchivZuordnenSB.Location = New System.Drawing.Point(461, 534)
        Me.btnArchivZuordnenSB.Name = "btnArchivZuordnenSB"
        Me.btnArchivZuordnenSB.Size = New System.Drawing.Size(271, 23)
        Me.btnArchivZuordnenSB.TabIndex = 22
        Me.btnArchivZuordnenSB.TabStop = False
        Me.btnArchivZuordnenSB.Text = "Archivierte 'Sonstige Bescheinigungen' zuordnen"
        Me.btnArchivZuordnenSB.UseVisualStyleBackColor = True
        '
        'IBSLabel13
        '
        Me.IBSLabel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(572, 326)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel13.TabIndex = 20
        Me.IBSLabel13.Text = "bis"
        '
        'utcSB
        '
        Me.utcSB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcSB.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcSB.Controls.Add(Me.UltraTabPageControl6)
        Me.utcSB.Controls.Add(Me.UltraTabPageControl7)
        Me.utcSB.Location = New System.Drawing.Point(6, 350)
        Me.utcSB.Name = "utcSB"
        Me.utcSB.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcSB.Size = New System.Drawing.Size(957, 178)
        Me.utcSB.TabIndex = 6
        UltraTab1.Key = "ALLG"
        UltraTab1.TabPage = Me.UltraTabPageControl6
        UltraTab1.Text = "Allgemeines"
        UltraTab2.Key = "LANGTEXT"
        UltraTab2.TabPage = Me.UltraTabPageControl7
        UltraTab2.Text = "Langtext"
        Me.utcSB.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(953, 152)
        '
        'udteSB_GUELTIG_BIS
        '
        Me.udteSB_GUELTIG_BIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteSB_GUELTIG_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSB_GUELTIG_BIS.FormatString = "dd.MM.yyyy"
        Me.udteSB_GUELTIG_BIS.iBSAutoSelect = True
        Me.udteSB_GUELTIG_BIS.iBSFNr = 0
        Me.udteSB_GUELTIG_BIS.iBSMerkmal01 = Nothing
        Me.udteSB_GUELTIG_BIS.iBSMerkmal02 = Nothing
        Me.udteSB_GUELTIG_BIS.iBSPruefStatus = Nothing
        Me.udteSB_GUELTIG_BIS.iBSSMOD_ok = False
        Me.udteSB_GUELTIG_BIS.Location = New System.Drawing.Point(598, 322)
        Me.udteSB_GUELTIG_BIS.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteSB_GUELTIG_BIS.Name = "udteSB_GUELTIG_BIS"
        Me.udteSB_GUELTIG_BIS.Size = New System.Drawing.Size(85, 21)
        Me.udteSB_GUELTIG_BIS.TabIndex = 4
        '
        'IBSLabel14
        '
        Me.IBSLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(422, 326)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel14.TabIndex = 19
        Me.IBSLabel14.Text = "gültig von"
        '
        'ugSB
        '
        Me.ugSB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugSB.iBSHilfe_Einsprung = Nothing
        Me.ugSB.iBSMerkmal01 = Nothing
        Me.ugSB.iBSMerkmal02 = Nothing
        Me.ugSB.Location = New System.Drawing.Point(3, 30)
        Me.ugSB.Name = "ugSB"
        Me.ugSB.Size = New System.Drawing.Size(960, 277)
        Me.ugSB.TabIndex = 0
        '
        'udteSB_GUELTIG_VON
        '
        Me.udteSB_GUELTIG_VON.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.udteSB_GUELTIG_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSB_GUELTIG_VON.FormatString = "dd.MM.yyyy"
        Me.udteSB_GUELTIG_VON.iBSAutoSelect = True
        Me.udteSB_GUELTIG_VON.iBSFNr = 0
        Me.udteSB_GUELTIG_VON.iBSMerkmal01 = Nothing
        Me.udteSB_GUELTIG_VON.iBSMerkmal02 = Nothing
        Me.udteSB_GUELTIG_VON.iBSPruefStatus = Nothing
        Me.udteSB_GUELTIG_VON.iBSSMOD_ok = False
        Me.udteSB_GUELTIG_VON.Location = New System.Drawing.Point(481, 322)
        Me.udteSB_GUELTIG_VON.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteSB_GUELTIG_VON.Name = "udteSB_GUELTIG_VON"
        Me.udteSB_GUELTIG_VON.Size = New System.Drawing.Size(85, 21)
        Me.udteSB_GUELTIG_VON.TabIndex = 3
        '
        'ucboSB_ART
        '
        Me.ucboSB_ART.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ucboSB_ART.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSB_ART.iBSMerkmal01 = Nothing
        Me.ucboSB_ART.iBSMerkmal02 = Nothing
        Me.ucboSB_ART.Location = New System.Drawing.Point(162, 322)
        Me.ucboSB_ART.Name = "ucboSB_ART"
        Me.ucboSB_ART.Size = New System.Drawing.Size(220, 22)
        Me.ucboSB_ART.TabIndex = 2
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(4, 326)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel2.TabIndex = 15
        Me.IBSLabel2.Text = "lfd.Nr."
        '
        'uneSB_LFDNR
        '
        Me.uneSB_LFDNR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uneSB_LFDNR.FormatString = "0"
        Me.uneSB_LFDNR.iBSAutoSelect = False
        Me.uneSB_LFDNR.iBSFNr = 0
        Me.uneSB_LFDNR.iBSMerkmal01 = Nothing
        Me.uneSB_LFDNR.iBSMerkmal02 = Nothing
        Me.uneSB_LFDNR.iBSPruefStatus = Nothing
        Me.uneSB_LFDNR.iBSSMOD_ok = False
        Me.uneSB_LFDNR.Location = New System.Drawing.Point(66, 322)
        Me.uneSB_LFDNR.MaskInput = "nnnn"
        Me.uneSB_LFDNR.MaxValue = 9999
        Me.uneSB_LFDNR.MinValue = 0
        Me.uneSB_LFDNR.Name = "uneSB_LFDNR"
        Me.uneSB_LFDNR.Nullable = True
        Me.uneSB_LFDNR.OhneAktivFarbe = True
        Me.uneSB_LFDNR.ReadOnly = True
        Me.uneSB_LFDNR.Size = New System.Drawing.Size(56, 21)
        Me.uneSB_LFDNR.TabIndex = 1
        Me.uneSB_LFDNR.TabStop = False
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.udteSBdruckenRZbis)
        Me.UltraTabPageControl5.Controls.Add(Me.TELLERIOLabel29)
        Me.UltraTabPageControl5.Controls.Add(Me.udteSBdruckenRZvon)
        Me.UltraTabPageControl5.Controls.Add(Me.TELLERIOLabel28)
        Me.UltraTabPageControl5.Controls.Add(Me.uosSBdruckenWie)
        Me.UltraTabPageControl5.Controls.Add(Me.btnSBdrucken)
        Me.UltraTabPageControl5.Controls.Add(Me.ugSBdruckenSB_ART)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(966, 560)
        '
        'udteSBdruckenRZbis
        '
        Me.udteSBdruckenRZbis.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSBdruckenRZbis.FormatString = "dd.MM.yyyy"
        Me.udteSBdruckenRZbis.iBSAutoSelect = False
        Me.udteSBdruckenRZbis.iBSFNr = 0
        Me.udteSBdruckenRZbis.iBSMerkmal01 = Nothing
        Me.udteSBdruckenRZbis.iBSMerkmal02 = Nothing
        Me.udteSBdruckenRZbis.iBSPruefStatus = Nothing
        Me.udteSBdruckenRZbis.iBSSMOD_ok = False
        Me.udteSBdruckenRZbis.Location = New System.Drawing.Point(608, 121)
        Me.udteSBdruckenRZbis.MaskInput = "dd.mm.yyyy"
        Me.udteSBdruckenRZbis.Name = "udteSBdruckenRZbis"
        Me.udteSBdruckenRZbis.ReadOnly = True
        Me.udteSBdruckenRZbis.Size = New System.Drawing.Size(88, 21)
        Me.udteSBdruckenRZbis.TabIndex = 15
        Me.udteSBdruckenRZbis.TabStop = False
        '
        'IBSLabel29
        '
        Me.TELLERIOLabel29.AutoSize = True
        Me.TELLERIOLabel29.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel29.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel29.Location = New System.Drawing.Point(582, 125)
        Me.TELLERIOLabel29.Name = "IBSLabel29"
        Me.TELLERIOLabel29.Size = New System.Drawing.Size(20, 13)
        Me.TELLERIOLabel29.TabIndex = 14
        Me.TELLERIOLabel29.Text = "bis"
        '
        'udteSBdruckenRZvon
        '
        Me.udteSBdruckenRZvon.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Month
        Me.udteSBdruckenRZvon.FormatString = "dd.MM.yyyy"
        Me.udteSBdruckenRZvon.iBSAutoSelect = False
        Me.udteSBdruckenRZvon.iBSFNr = 0
        Me.udteSBdruckenRZvon.iBSMerkmal01 = Nothing
        Me.udteSBdruckenRZvon.iBSMerkmal02 = Nothing
        Me.udteSBdruckenRZvon.iBSPruefStatus = Nothing
        Me.udteSBdruckenRZvon.iBSSMOD_ok = False
        Me.udteSBdruckenRZvon.Location = New System.Drawing.Point(471, 121)
        Me.udteSBdruckenRZvon.MaskInput = "dd.mm.yyyy"
        Me.udteSBdruckenRZvon.Name = "udteSBdruckenRZvon"
        Me.udteSBdruckenRZvon.ReadOnly = True
        Me.udteSBdruckenRZvon.Size = New System.Drawing.Size(88, 21)
        Me.udteSBdruckenRZvon.TabIndex = 13
        Me.udteSBdruckenRZvon.TabStop = False
        '
        'IBSLabel28
        '
        Me.TELLERIOLabel28.AutoSize = True
        Me.TELLERIOLabel28.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel28.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel28.Location = New System.Drawing.Point(396, 125)
        Me.TELLERIOLabel28.Name = "IBSLabel28"
        Me.TELLERIOLabel28.Size = New System.Drawing.Size(69, 13)
        Me.TELLERIOLabel28.TabIndex = 12
        Me.TELLERIOLabel28.Text = "Zeitraum von"
        '
        'uosSBdruckenWie
        '
        Me.uosSBdruckenWie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uosSBdruckenWie.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosSBdruckenWie.iBSHilfe_Einsprung = Nothing
        Me.uosSBdruckenWie.iBSMerkmal01 = Nothing
        Me.uosSBdruckenWie.iBSMerkmal02 = Nothing
        ValueListItem6.DataValue = "ALLE"
        ValueListItem6.DisplayText = "alle Sätze drucken"
        ValueListItem4.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem4.DataValue = "LETZTER"
        ValueListItem4.DisplayText = "nur aktuellster Satz je Adresse und Art drucken"
        ValueListItem5.DataValue = "ENDE"
        ValueListItem5.DisplayText = "Bescheinigung, die in folgendem Zeitraum enden"
        Me.uosSBdruckenWie.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem4, ValueListItem5})
        Me.uosSBdruckenWie.ItemSpacingVertical = 10
        Me.uosSBdruckenWie.Location = New System.Drawing.Point(379, 20)
        Me.uosSBdruckenWie.Name = "uosSBdruckenWie"
        Me.uosSBdruckenWie.Size = New System.Drawing.Size(574, 83)
        Me.uosSBdruckenWie.TabIndex = 11
        '
        'btnSBdrucken
        '
        Me.btnSBdrucken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSBdrucken.Location = New System.Drawing.Point(3, 533)
        Me.btnSBdrucken.Name = "btnSBdrucken"
        Me.btnSBdrucken.Size = New System.Drawing.Size(75, 24)
        Me.btnSBdrucken.TabIndex = 10
        Me.btnSBdrucken.Text = "Drucken"
        '
        'ugSBdruckenSB_ART
        '
        Me.ugSBdruckenSB_ART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugSBdruckenSB_ART.iBSHilfe_Einsprung = Nothing
        Me.ugSBdruckenSB_ART.iBSMerkmal01 = Nothing
        Me.ugSBdruckenSB_ART.iBSMerkmal02 = Nothing
        Me.ugSBdruckenSB_ART.Location = New System.Drawing.Point(3, 3)
        Me.ugSBdruckenSB_ART.Name = "ugSBdruckenSB_ART"
        Me.ugSBdruckenSB_ART.Size = New System.Drawing.Size(338, 525)
        Me.ugSBdruckenSB_ART.TabIndex = 9
        '
        'statusstripBottom
        '
        Me.statusstripBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslHinweis})
        Me.statusstripBottom.Location = New System.Drawing.Point(0, 616)
        Me.statusstripBottom.Name = "statusstripBottom"
        Me.statusstripBottom.Size = New System.Drawing.Size(966, 22)
        Me.statusstripBottom.SizingGrip = False
        Me.statusstripBottom.TabIndex = 133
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
        Me.tsslHinweis.Size = New System.Drawing.Size(951, 17)
        Me.tsslHinweis.Spring = True
        Me.tsslHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiAnzeige, Me.tsmiProgrammParameter, Me.tsmiPAR_GLBESCHART, Me.tsmiEIBEbisher, Me.tsmiInitSDS, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(966, 24)
        Me.mnuPGM.TabIndex = 136
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = CType(resources.GetObject("tsmiMaskeNeuerSatz.Image"), System.Drawing.Image)
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Text"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = CType(resources.GetObject("tsmiMaskeSpeichern.Image"), System.Drawing.Image)
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Enabled = False
        Me.tsmiMaskeLoeschen.Image = CType(resources.GetObject("tsmiMaskeLoeschen.Image"), System.Drawing.Image)
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiAnzeige
        '
        Me.tsmiAnzeige.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAnzeigeInaktiv})
        Me.tsmiAnzeige.Name = "tsmiAnzeige"
        Me.tsmiAnzeige.Size = New System.Drawing.Size(61, 20)
        Me.tsmiAnzeige.Text = "Anzeige"
        '
        'tsmiAnzeigeInaktiv
        '
        Me.tsmiAnzeigeInaktiv.Name = "tsmiAnzeigeInaktiv"
        Me.tsmiAnzeigeInaktiv.Size = New System.Drawing.Size(216, 22)
        Me.tsmiAnzeigeInaktiv.Text = "inaktive Adressen anzeigen"
        '
        'tsmiProgrammParameter
        '
        Me.tsmiProgrammParameter.Name = "tsmiProgrammParameter"
        Me.tsmiProgrammParameter.Size = New System.Drawing.Size(130, 20)
        Me.tsmiProgrammParameter.Text = "Programmparameter"
        '
        'tsmiPAR_GLBESCHART
        '
        Me.tsmiPAR_GLBESCHART.Name = "tsmiPAR_GLBESCHART"
        Me.tsmiPAR_GLBESCHART.Size = New System.Drawing.Size(129, 20)
        Me.tsmiPAR_GLBESCHART.Text = "Bescheinigungsarten"
        '
        'tsmiEIBEbisher
        '
        Me.tsmiEIBEbisher.Name = "tsmiEIBEbisher"
        Me.tsmiEIBEbisher.Size = New System.Drawing.Size(146, 20)
        Me.tsmiEIBEbisher.Text = "bisherige EIBE-Abfragen"
        '
        'tsmiInitSDS
        '
        Me.tsmiInitSDS.Name = "tsmiInitSDS"
        Me.tsmiInitSDS.Size = New System.Drawing.Size(110, 20)
        Me.tsmiInitSDS.Text = "Initialsierung SDS"
        Me.tsmiInitSDS.Visible = False
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe, Me.toolStripSeparator5})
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
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(115, 6)
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.utcpSHared)
        Me.utcPGM.Controls.Add(Me.utcpAdressen)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl5)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Location = New System.Drawing.Point(0, 50)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnNeu, Me.uteORT, Me.utePLZ_STR, Me.uteSTR, Me.uteNAME2, Me.uneIDENT, Me.IBSLabel8, Me.uteNAME1, Me.btnSpeichern, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.utcpSHared
        Me.utcPGM.Size = New System.Drawing.Size(970, 586)
        Me.utcPGM.TabIndex = 137
        Me.utcPGM.TabPageMargins.Bottom = 0
        Me.utcPGM.TabPageMargins.Left = 0
        Me.utcPGM.TabPageMargins.Right = 0
        Me.utcPGM.TabPageMargins.Top = 0
        UltraTab16.ExcludedSharedControls.AddRange(New System.Windows.Forms.Control() {Me.uteORT, Me.utePLZ_STR, Me.uteSTR, Me.uteNAME2, Me.uneIDENT, Me.IBSLabel8, Me.uteNAME1, Me.btnNeu})
        UltraTab16.Key = "ADRESSEN"
        UltraTab16.TabPage = Me.utcpAdressen
        UltraTab16.Text = "Auswahl Adresse"
        UltraTab17.Key = "FS"
        UltraTab17.TabPage = Me.UltraTabPageControl1
        UltraTab17.Text = "Freistellung (FS)"
        UltraTab18.ExcludedSharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnNeu, Me.uteORT, Me.utePLZ_STR, Me.uteSTR, Me.uteNAME2, Me.uneIDENT, Me.IBSLabel8, Me.uteNAME1})
        UltraTab18.Key = "FSdrucken"
        UltraTab18.TabPage = Me.UltraTabPageControl8
        UltraTab18.Text = "Drucken Freistellung"
        UltraTab3.Key = "UST1TG"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "USt 1 TG"
        UltraTab4.FixedWidth = 25
        UltraTab4.Key = "LEERvorSB"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab5.Key = "SB"
        UltraTab5.TabPage = Me.UltraTabPageControl2
        UltraTab5.Text = "Sonstige Bescheinigungen (SB)"
        UltraTab6.ExcludedSharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnNeu, Me.uteORT, Me.utePLZ_STR, Me.uteSTR, Me.uteNAME2, Me.uneIDENT, Me.IBSLabel8, Me.uteNAME1})
        UltraTab6.Key = "SBdrucken"
        UltraTab6.TabPage = Me.UltraTabPageControl5
        UltraTab6.Text = "Drucken Sonst. Bescheinigungen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab16, UltraTab17, UltraTab18, UltraTab3, UltraTab4, UltraTab5, UltraTab6})
        '
        'utcpSHared
        '
        Me.utcpSHared.Controls.Add(Me.btnNeu)
        Me.utcpSHared.Controls.Add(Me.uteORT)
        Me.utcpSHared.Controls.Add(Me.utePLZ_STR)
        Me.utcpSHared.Controls.Add(Me.uteSTR)
        Me.utcpSHared.Controls.Add(Me.uteNAME2)
        Me.utcpSHared.Controls.Add(Me.uneIDENT)
        Me.utcpSHared.Controls.Add(Me.IBSLabel8)
        Me.utcpSHared.Controls.Add(Me.uteNAME1)
        Me.utcpSHared.Controls.Add(Me.btnSpeichern)
        Me.utcpSHared.Controls.Add(Me.btnEnde)
        Me.utcpSHared.Location = New System.Drawing.Point(-10000, -10000)
        Me.utcpSHared.Name = "utcpSHared"
        Me.utcpSHared.Size = New System.Drawing.Size(966, 560)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(966, 25)
        Me.toolstripPGM.TabIndex = 138
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'IBSuTextEditor3
        '
        Me.IBSuTextEditor3.iBSAutoSelect = False
        Me.IBSuTextEditor3.iBSFNr = 0
        Me.IBSuTextEditor3.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor3.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor3.iBSPruefStatus = Nothing
        Me.IBSuTextEditor3.iBSSMOD_ok = False
        Me.IBSuTextEditor3.Location = New System.Drawing.Point(510, 3)
        Me.IBSuTextEditor3.Name = "IBSuTextEditor3"
        Me.IBSuTextEditor3.ReadOnly = True
        Me.IBSuTextEditor3.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor3.TabIndex = 10
        '
        'IBSuTextEditor4
        '
        Me.IBSuTextEditor4.iBSAutoSelect = False
        Me.IBSuTextEditor4.iBSFNr = 0
        Me.IBSuTextEditor4.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor4.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor4.iBSPruefStatus = Nothing
        Me.IBSuTextEditor4.iBSSMOD_ok = False
        Me.IBSuTextEditor4.Location = New System.Drawing.Point(326, 3)
        Me.IBSuTextEditor4.Name = "IBSuTextEditor4"
        Me.IBSuTextEditor4.ReadOnly = True
        Me.IBSuTextEditor4.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor4.TabIndex = 9
        '
        'IBSuNumericEditor1
        '
        Me.IBSuNumericEditor1.FormatString = "0"
        Me.IBSuNumericEditor1.iBSAutoSelect = False
        Me.IBSuNumericEditor1.iBSFNr = 0
        Me.IBSuNumericEditor1.iBSMerkmal01 = Nothing
        Me.IBSuNumericEditor1.iBSMerkmal02 = Nothing
        Me.IBSuNumericEditor1.iBSPruefStatus = Nothing
        Me.IBSuNumericEditor1.iBSSMOD_ok = False
        Me.IBSuNumericEditor1.Location = New System.Drawing.Point(54, 3)
        Me.IBSuNumericEditor1.MaskInput = "nnnnnnnnnn"
        Me.IBSuNumericEditor1.MaxValue = 9999999999L
        Me.IBSuNumericEditor1.MinValue = 0
        Me.IBSuNumericEditor1.Name = "IBSuNumericEditor1"
        Me.IBSuNumericEditor1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.IBSuNumericEditor1.ReadOnly = True
        Me.IBSuNumericEditor1.Size = New System.Drawing.Size(82, 21)
        Me.IBSuNumericEditor1.TabIndex = 8
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(3, 7)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel9.TabIndex = 7
        Me.IBSLabel9.Text = "Adresse"
        '
        'IBSuTextEditor5
        '
        Me.IBSuTextEditor5.iBSAutoSelect = False
        Me.IBSuTextEditor5.iBSFNr = 0
        Me.IBSuTextEditor5.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor5.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor5.iBSPruefStatus = Nothing
        Me.IBSuTextEditor5.iBSSMOD_ok = False
        Me.IBSuTextEditor5.Location = New System.Drawing.Point(142, 3)
        Me.IBSuTextEditor5.Name = "IBSuTextEditor5"
        Me.IBSuTextEditor5.ReadOnly = True
        Me.IBSuTextEditor5.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor5.TabIndex = 6
        '
        'IBSButton1
        '
        Me.IBSButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSButton1.Location = New System.Drawing.Point(878, 492)
        Me.IBSButton1.Name = "IBSButton1"
        Me.IBSButton1.Size = New System.Drawing.Size(75, 23)
        Me.IBSButton1.TabIndex = 4
        Me.IBSButton1.Text = "OK"
        Me.IBSButton1.UseVisualStyleBackColor = True
        '
        'IBSButton2
        '
        Me.IBSButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSButton2.Location = New System.Drawing.Point(797, 492)
        Me.IBSButton2.Name = "IBSButton2"
        Me.IBSButton2.Size = New System.Drawing.Size(75, 23)
        Me.IBSButton2.TabIndex = 5
        Me.IBSButton2.Text = "Ende"
        Me.IBSButton2.UseVisualStyleBackColor = True
        '
        'IBSuTextEditor7
        '
        Me.IBSuTextEditor7.iBSAutoSelect = False
        Me.IBSuTextEditor7.iBSFNr = 0
        Me.IBSuTextEditor7.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor7.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor7.iBSPruefStatus = Nothing
        Me.IBSuTextEditor7.iBSSMOD_ok = False
        Me.IBSuTextEditor7.Location = New System.Drawing.Point(694, 3)
        Me.IBSuTextEditor7.Name = "IBSuTextEditor7"
        Me.IBSuTextEditor7.ReadOnly = True
        Me.IBSuTextEditor7.Size = New System.Drawing.Size(68, 21)
        Me.IBSuTextEditor7.TabIndex = 11
        '
        'IBSuTextEditor8
        '
        Me.IBSuTextEditor8.iBSAutoSelect = False
        Me.IBSuTextEditor8.iBSFNr = 0
        Me.IBSuTextEditor8.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor8.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor8.iBSPruefStatus = Nothing
        Me.IBSuTextEditor8.iBSSMOD_ok = False
        Me.IBSuTextEditor8.Location = New System.Drawing.Point(510, 3)
        Me.IBSuTextEditor8.Name = "IBSuTextEditor8"
        Me.IBSuTextEditor8.ReadOnly = True
        Me.IBSuTextEditor8.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor8.TabIndex = 10
        '
        'IBSuTextEditor9
        '
        Me.IBSuTextEditor9.iBSAutoSelect = False
        Me.IBSuTextEditor9.iBSFNr = 0
        Me.IBSuTextEditor9.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor9.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor9.iBSPruefStatus = Nothing
        Me.IBSuTextEditor9.iBSSMOD_ok = False
        Me.IBSuTextEditor9.Location = New System.Drawing.Point(326, 3)
        Me.IBSuTextEditor9.Name = "IBSuTextEditor9"
        Me.IBSuTextEditor9.ReadOnly = True
        Me.IBSuTextEditor9.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor9.TabIndex = 9
        '
        'IBSuNumericEditor2
        '
        Me.IBSuNumericEditor2.FormatString = "0"
        Me.IBSuNumericEditor2.iBSAutoSelect = False
        Me.IBSuNumericEditor2.iBSFNr = 0
        Me.IBSuNumericEditor2.iBSMerkmal01 = Nothing
        Me.IBSuNumericEditor2.iBSMerkmal02 = Nothing
        Me.IBSuNumericEditor2.iBSPruefStatus = Nothing
        Me.IBSuNumericEditor2.iBSSMOD_ok = False
        Me.IBSuNumericEditor2.Location = New System.Drawing.Point(54, 3)
        Me.IBSuNumericEditor2.MaskInput = "nnnnnnnnnn"
        Me.IBSuNumericEditor2.MaxValue = 9999999999L
        Me.IBSuNumericEditor2.MinValue = 0
        Me.IBSuNumericEditor2.Name = "IBSuNumericEditor2"
        Me.IBSuNumericEditor2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.IBSuNumericEditor2.ReadOnly = True
        Me.IBSuNumericEditor2.Size = New System.Drawing.Size(82, 21)
        Me.IBSuNumericEditor2.TabIndex = 8
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(3, 7)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel10.TabIndex = 7
        Me.IBSLabel10.Text = "Adresse"
        '
        'IBSuTextEditor10
        '
        Me.IBSuTextEditor10.iBSAutoSelect = False
        Me.IBSuTextEditor10.iBSFNr = 0
        Me.IBSuTextEditor10.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor10.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor10.iBSPruefStatus = Nothing
        Me.IBSuTextEditor10.iBSSMOD_ok = False
        Me.IBSuTextEditor10.Location = New System.Drawing.Point(142, 3)
        Me.IBSuTextEditor10.Name = "IBSuTextEditor10"
        Me.IBSuTextEditor10.ReadOnly = True
        Me.IBSuTextEditor10.Size = New System.Drawing.Size(178, 21)
        Me.IBSuTextEditor10.TabIndex = 6
        '
        'IBSButton3
        '
        Me.IBSButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSButton3.Location = New System.Drawing.Point(878, 492)
        Me.IBSButton3.Name = "IBSButton3"
        Me.IBSButton3.Size = New System.Drawing.Size(75, 23)
        Me.IBSButton3.TabIndex = 4
        Me.IBSButton3.Text = "OK"
        Me.IBSButton3.UseVisualStyleBackColor = True
        '
        'IBSButton4
        '
        Me.IBSButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSButton4.Location = New System.Drawing.Point(797, 492)
        Me.IBSButton4.Name = "IBSButton4"
        Me.IBSButton4.Size = New System.Drawing.Size(75, 23)
        Me.IBSButton4.TabIndex = 5
        Me.IBSButton4.Text = "Ende"
        Me.IBSButton4.UseVisualStyleBackColor = True
        '
        'cmnuArchiv
        '
        Me.cmnuArchiv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiArchivZuordnen, Me.tsmiArchivLoesen})
        Me.cmnuArchiv.Name = "cmnuArchiv"
        Me.cmnuArchiv.Size = New System.Drawing.Size(184, 48)
        '
        'tsmiArchivZuordnen
        '
        Me.tsmiArchivZuordnen.Name = "tsmiArchivZuordnen"
        Me.tsmiArchivZuordnen.Size = New System.Drawing.Size(183, 22)
        Me.tsmiArchivZuordnen.Text = "Dokument zuordnen"
        '
        'tsmiArchivLoesen
        '
        Me.tsmiArchivLoesen.Name = "tsmiArchivLoesen"
        Me.tsmiArchivLoesen.Size = New System.Drawing.Size(183, 22)
        Me.tsmiArchivLoesen.Text = "Dokument lösen"
        '
        'GLSUBVERW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 664)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.statusstripBottom)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.kleinerWorkflow
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLSUBVERW"
        Me.Text = "Subunternehmer-Verwaltung"
        Me.Controls.SetChildIndex(Me.statusstripBottom, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.uneSB_BETRAG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSER_AEND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteDAT_AEND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSER_ANL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteDAT_ANL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteSB_ERHALTEN_AM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSB_BEANTRAGT_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteSB_BEANTRAGT_AM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteSB_DAT_WIEDERVORLAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSB_KTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        CType(Me.uteSB_LTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcpAdressen.ResumeLayout(False)
        Me.utcpAdressen.PerformLayout()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnFunktionen.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.uteFS_IDENT_ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLKZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFS_Firma.ResumeLayout(False)
        Me.grpFS_Firma.PerformLayout()
        CType(Me.ucboFS_FIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFS_FINANZAMT.ResumeLayout(False)
        Me.grpFS_FINANZAMT.PerformLayout()
        CType(Me.uteFS_T_FIN_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFS_FIN_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFS_BUNDESLAND, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFS_Freibetrag.ResumeLayout(False)
        Me.grpFS_Freibetrag.PerformLayout()
        CType(Me.uneAB_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneZ_BETRAG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneR_BETRAG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFS_FREIBETRAG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFS_Steuerdaten.ResumeLayout(False)
        Me.grpFS_Steuerdaten.PerformLayout()
        CType(Me.uteFS_SICHERHEITS_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFS_STEUER_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteFS_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteFS_GUELTIG_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosFS_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFS_LFDNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugFS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.uchkFSExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosFSdrucken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uteUST1TG_T_FIN_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneUST1TG_FIN_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboUST1TG_BUNDESLAND, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uteUST1TG_STEUER_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteUST1TG_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteUST1TG_GUELTIG_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneUST1TG_LFDNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugUST1TG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.uteSB_IDENT_ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcSB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcSB.ResumeLayout(False)
        CType(Me.udteSB_GUELTIG_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugSB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteSB_GUELTIG_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboSB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSB_LFDNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.udteSBdruckenRZbis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteSBdruckenRZvon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosSBdruckenWie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugSBdruckenSB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusstripBottom.ResumeLayout(False)
        Me.statusstripBottom.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.utcpSHared.ResumeLayout(False)
        Me.utcpSHared.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuNumericEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuNumericEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuArchiv.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
