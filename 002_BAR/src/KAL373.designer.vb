Partial Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Ausgabe jeder (Unterprojekt)position. Deaktiviert: Es wird je Position nur eine Druckzeile ausgegeben.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Schlußblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nachträge werden ausgewiesen.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozenteingabe für die Mehrmengen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozenteingabe für die Mindermengen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu diesem Aufmaßblatt/Abrechnungseinheit werden die Mengen berücksichtigt.", Infragistics.Win.ToolTipImage.[Default], "Aufmaßblatt/Abrechnungseinheit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab diesem Aufmaßblatt/Abrechnungseinheit werden die Mengen berücksichtigt.", Infragistics.Win.ToolTipImage.[Default], "Aufmaßblatt/Abrechnungseinheit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Excel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt im Microsoft XPS Format (XML Paper Specification).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.[Default], "Excel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL373))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_NURSU = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_MIT_PE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_IST = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MIT_KA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NUR_SB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MIT_NA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MEME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_NUR_VOB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_IST_SFA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_IST_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_VA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_LV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_Ist = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Soll = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BLBIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_BLVON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton()
        Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_EXL_ZWI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_XPS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MIT_BT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Meldung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MEME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UPANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 788)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.CB_NURSU)
        Me.Panel1.Controls.Add(Me.DRANZ)
        Me.Panel1.Controls.Add(Me.CB_MIT_PE)
        Me.Panel1.Controls.Add(Me.CB_IST)
        Me.Panel1.Controls.Add(Me.CB_SOL)
        Me.Panel1.Controls.Add(Me.CB_MIT_KA)
        Me.Panel1.Controls.Add(Me.CB_NUR_SB)
        Me.Panel1.Controls.Add(Me.CB_MIT_NA)
        Me.Panel1.Controls.Add(Me.MEME)
        Me.Panel1.Controls.Add(Me.MIME)
        Me.Panel1.Controls.Add(Me.CB_NUR_VOB)
        Me.Panel1.Controls.Add(Me.CB_IST_SFA)
        Me.Panel1.Controls.Add(Me.CB_IST_MAS)
        Me.Panel1.Controls.Add(Me.CB_SOLL_VA)
        Me.Panel1.Controls.Add(Me.CB_SOLL_LV)
        Me.Panel1.Controls.Add(Me.LB_Ist)
        Me.Panel1.Controls.Add(Me.LB_Soll)
        Me.Panel1.Controls.Add(Me.H_BLBIS)
        Me.Panel1.Controls.Add(Me.H_BLVON)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox3)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.UPANZ)
        Me.Panel1.Controls.Add(Me.BLANZ)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.IND_VON)
        Me.Panel1.Controls.Add(Me.IND_BIS)
        Me.Panel1.Controls.Add(Me.B_BIS)
        Me.Panel1.Controls.Add(Me.B_VON)
        Me.Panel1.Controls.Add(Me.POS_BIS)
        Me.Panel1.Controls.Add(Me.ST1_BIS)
        Me.Panel1.Controls.Add(Me.ST2_BIS)
        Me.Panel1.Controls.Add(Me.ST3_BIS)
        Me.Panel1.Controls.Add(Me.ST4_BIS)
        Me.Panel1.Controls.Add(Me.ST5_BIS)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.POS_VON)
        Me.Panel1.Controls.Add(Me.ST1_VON)
        Me.Panel1.Controls.Add(Me.ST2_VON)
        Me.Panel1.Controls.Add(Me.ST3_VON)
        Me.Panel1.Controls.Add(Me.ST4_VON)
        Me.Panel1.Controls.Add(Me.ST5_VON)
        Me.Panel1.Controls.Add(Me.OZ_Label)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1169, 479)
        Me.Panel1.TabIndex = 263
        '
        'CB_NURSU
        '
        Me.CB_NURSU.iBSMerkmal01 = Nothing
        Me.CB_NURSU.iBSMerkmal02 = Nothing
        Me.CB_NURSU.Location = New System.Drawing.Point(212, 235)
        Me.CB_NURSU.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NURSU.Name = "CB_NURSU"
        Me.CB_NURSU.Size = New System.Drawing.Size(150, 25)
        Me.CB_NURSU.TabIndex = 921
        Me.CB_NURSU.Text = "Nur Summenzeilen"
        Me.CB_NURSU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br" & _
            "/>Es werden nur die Summen der Positionen ausgegeben (Keine Einzelausgabe je Proje" & _
            "kt)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NURSU, UltraToolTipInfo3)
        Me.CB_NURSU.UseVisualStyleBackColor = True
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance1
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(673, 127)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(117, 90)
        Me.DRANZ.TabIndex = 920
        Me.DRANZ.Visible = False
        '
        'CB_MIT_PE
        '
        Me.CB_MIT_PE.iBSMerkmal01 = Nothing
        Me.CB_MIT_PE.iBSMerkmal02 = Nothing
        Me.CB_MIT_PE.Location = New System.Drawing.Point(4, 235)
        Me.CB_MIT_PE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_PE.Name = "CB_MIT_PE"
        Me.CB_MIT_PE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_PE.Size = New System.Drawing.Size(200, 25)
        Me.CB_MIT_PE.TabIndex = 30
        Me.CB_MIT_PE.Text = "Mit Unterprojektpositionen"
        Me.CB_MIT_PE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Ausgabe jeder (Unterprojekt)position. Deaktiviert: Es wird je Position" & _
            " nur eine Druckzeile ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT_PE, UltraToolTipInfo4)
        Me.CB_MIT_PE.UseVisualStyleBackColor = True
        '
        'CB_IST
        '
        Me.CB_IST.iBSMerkmal01 = Nothing
        Me.CB_IST.iBSMerkmal02 = Nothing
        Me.CB_IST.Location = New System.Drawing.Point(204, 334)
        Me.CB_IST.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST.Name = "CB_IST"
        Me.CB_IST.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_IST.Size = New System.Drawing.Size(90, 25)
        Me.CB_IST.TabIndex = 38
        Me.CB_IST.Text = "Nur Ist"
        Me.CB_IST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST, UltraToolTipInfo5)
        Me.CB_IST.UseVisualStyleBackColor = True
        '
        'CB_SOL
        '
        Me.CB_SOL.iBSMerkmal01 = Nothing
        Me.CB_SOL.iBSMerkmal02 = Nothing
        Me.CB_SOL.Location = New System.Drawing.Point(124, 334)
        Me.CB_SOL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOL.Name = "CB_SOL"
        Me.CB_SOL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SOL.Size = New System.Drawing.Size(80, 25)
        Me.CB_SOL.TabIndex = 37
        Me.CB_SOL.Text = "Nur Soll"
        Me.CB_SOL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo4.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOL, UltraToolTipInfo6)
        Me.CB_SOL.UseVisualStyleBackColor = True
        '
        'CB_MIT_KA
        '
        Me.CB_MIT_KA.iBSMerkmal01 = Nothing
        Me.CB_MIT_KA.iBSMerkmal02 = Nothing
        Me.CB_MIT_KA.Location = New System.Drawing.Point(4, 309)
        Me.CB_MIT_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_KA.Name = "CB_MIT_KA"
        Me.CB_MIT_KA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_KA.Size = New System.Drawing.Size(200, 25)
        Me.CB_MIT_KA.TabIndex = 33
        Me.CB_MIT_KA.Text = "Summe der Kostenarten"
        Me.CB_MIT_KA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipTextFormatted = "<span style=""font-style:normal; font-weight:bold; text-decoration:underline;"">Ak" & _
            "tiviert:<br/> </span>Die Soll/Ist-Werte der Kostenartensummen werden ausgewiesen" & _
            "."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT_KA, UltraToolTipInfo7)
        Me.CB_MIT_KA.UseVisualStyleBackColor = True
        Me.CB_MIT_KA.Visible = False
        '
        'CB_NUR_SB
        '
        Me.CB_NUR_SB.iBSMerkmal01 = Nothing
        Me.CB_NUR_SB.iBSMerkmal02 = Nothing
        Me.CB_NUR_SB.Location = New System.Drawing.Point(4, 284)
        Me.CB_NUR_SB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NUR_SB.Name = "CB_NUR_SB"
        Me.CB_NUR_SB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NUR_SB.Size = New System.Drawing.Size(200, 25)
        Me.CB_NUR_SB.TabIndex = 32
        Me.CB_NUR_SB.Text = "Nur Schlußblatt"
        Me.CB_NUR_SB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Es wird nur das Schlußblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NUR_SB, UltraToolTipInfo8)
        Me.CB_NUR_SB.UseVisualStyleBackColor = True
        Me.CB_NUR_SB.Visible = False
        '
        'CB_MIT_NA
        '
        Me.CB_MIT_NA.iBSMerkmal01 = Nothing
        Me.CB_MIT_NA.iBSMerkmal02 = Nothing
        Me.CB_MIT_NA.Location = New System.Drawing.Point(4, 260)
        Me.CB_MIT_NA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_NA.Name = "CB_MIT_NA"
        Me.CB_MIT_NA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_NA.Size = New System.Drawing.Size(200, 25)
        Me.CB_MIT_NA.TabIndex = 31
        Me.CB_MIT_NA.Text = "Mit Nachträgen"
        Me.CB_MIT_NA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Nachträge werden ausgewiesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT_NA, UltraToolTipInfo9)
        Me.CB_MIT_NA.UseVisualStyleBackColor = True
        '
        'MEME
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.MEME.Appearance = Appearance13
        Me.MEME.AutoSize = False
        Me.MEME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MEME.iBSAutoSelect = False
        Me.MEME.iBSFNr = 0
        Me.MEME.iBSMerkmal01 = Nothing
        Me.MEME.iBSMerkmal02 = Nothing
        Me.MEME.iBSPruefStatus = Nothing
        Me.MEME.iBSSMOD_ok = False
        Me.MEME.Location = New System.Drawing.Point(491, 264)
        Me.MEME.Margin = New System.Windows.Forms.Padding(4)
        Me.MEME.MaxLength = 6
        Me.MEME.Name = "MEME"
        Me.MEME.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MEME.Size = New System.Drawing.Size(60, 25)
        Me.MEME.TabIndex = 36
        UltraToolTipInfo10.ToolTipText = "Prozenteingabe für die Mehrmengen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MEME, UltraToolTipInfo10)
        Me.MEME.Visible = False
        '
        'MIME
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.MIME.Appearance = Appearance14
        Me.MIME.AutoSize = False
        Me.MIME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIME.iBSAutoSelect = False
        Me.MIME.iBSFNr = 0
        Me.MIME.iBSMerkmal01 = Nothing
        Me.MIME.iBSMerkmal02 = Nothing
        Me.MIME.iBSPruefStatus = Nothing
        Me.MIME.iBSSMOD_ok = False
        Me.MIME.Location = New System.Drawing.Point(431, 264)
        Me.MIME.Margin = New System.Windows.Forms.Padding(4)
        Me.MIME.MaxLength = 6
        Me.MIME.Name = "MIME"
        Me.MIME.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MIME.Size = New System.Drawing.Size(60, 25)
        Me.MIME.TabIndex = 35
        UltraToolTipInfo11.ToolTipText = "Prozenteingabe für die Mindermengen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MIME, UltraToolTipInfo11)
        Me.MIME.Visible = False
        '
        'CB_NUR_VOB
        '
        Me.CB_NUR_VOB.iBSMerkmal01 = Nothing
        Me.CB_NUR_VOB.iBSMerkmal02 = Nothing
        Me.CB_NUR_VOB.Location = New System.Drawing.Point(407, 235)
        Me.CB_NUR_VOB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NUR_VOB.Name = "CB_NUR_VOB"
        Me.CB_NUR_VOB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NUR_VOB.Size = New System.Drawing.Size(145, 25)
        Me.CB_NUR_VOB.TabIndex = 34
        Me.CB_NUR_VOB.Text = "Nur VOB Mengen"
        Me.CB_NUR_VOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo10.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NUR_VOB, UltraToolTipInfo12)
        Me.CB_NUR_VOB.UseVisualStyleBackColor = True
        '
        'CB_IST_SFA
        '
        Me.CB_IST_SFA.iBSMerkmal01 = Nothing
        Me.CB_IST_SFA.iBSMerkmal02 = Nothing
        Me.CB_IST_SFA.Location = New System.Drawing.Point(383, 192)
        Me.CB_IST_SFA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_SFA.Name = "CB_IST_SFA"
        Me.CB_IST_SFA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_IST_SFA.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_SFA.TabIndex = 25
        Me.CB_IST_SFA.Text = "Schnellfaktura"
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_SFA, UltraToolTipInfo13)
        Me.CB_IST_SFA.UseVisualStyleBackColor = True
        '
        'CB_IST_MAS
        '
        Me.CB_IST_MAS.iBSMerkmal01 = Nothing
        Me.CB_IST_MAS.iBSMerkmal02 = Nothing
        Me.CB_IST_MAS.Location = New System.Drawing.Point(383, 164)
        Me.CB_IST_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_MAS.Name = "CB_IST_MAS"
        Me.CB_IST_MAS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_IST_MAS.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_MAS.TabIndex = 24
        Me.CB_IST_MAS.Text = "Mengenermittlung"
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_MAS, UltraToolTipInfo14)
        Me.CB_IST_MAS.UseVisualStyleBackColor = True
        '
        'CB_SOLL_VA
        '
        Me.CB_SOLL_VA.iBSMerkmal01 = Nothing
        Me.CB_SOLL_VA.iBSMerkmal02 = Nothing
        Me.CB_SOLL_VA.Location = New System.Drawing.Point(150, 192)
        Me.CB_SOLL_VA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_VA.Name = "CB_SOLL_VA"
        Me.CB_SOLL_VA.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_VA.TabIndex = 23
        Me.CB_SOLL_VA.Text = "VA Menge"
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_VA, UltraToolTipInfo15)
        Me.CB_SOLL_VA.UseVisualStyleBackColor = True
        '
        'CB_SOLL_LV
        '
        Me.CB_SOLL_LV.iBSMerkmal01 = Nothing
        Me.CB_SOLL_LV.iBSMerkmal02 = Nothing
        Me.CB_SOLL_LV.Location = New System.Drawing.Point(150, 167)
        Me.CB_SOLL_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_LV.Name = "CB_SOLL_LV"
        Me.CB_SOLL_LV.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_LV.TabIndex = 22
        Me.CB_SOLL_LV.Text = "LV Menge"
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_LV, UltraToolTipInfo16)
        Me.CB_SOLL_LV.UseVisualStyleBackColor = True
        '
        'LB_Ist
        '
        Me.LB_Ist.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Ist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Ist.iBSMerkmal01 = Nothing
        Me.LB_Ist.iBSMerkmal02 = Nothing
        Me.LB_Ist.Location = New System.Drawing.Point(350, 167)
        Me.LB_Ist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Ist.Name = "LB_Ist"
        Me.LB_Ist.Size = New System.Drawing.Size(50, 25)
        Me.LB_Ist.TabIndex = 919
        Me.LB_Ist.Text = "Ist:"
        '
        'LB_Soll
        '
        Me.LB_Soll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Soll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Soll.iBSMerkmal01 = Nothing
        Me.LB_Soll.iBSMerkmal02 = Nothing
        Me.LB_Soll.Location = New System.Drawing.Point(4, 167)
        Me.LB_Soll.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Soll.Name = "LB_Soll"
        Me.LB_Soll.Size = New System.Drawing.Size(135, 25)
        Me.LB_Soll.TabIndex = 918
        Me.LB_Soll.Text = "Mengen: Soll"
        '
        'H_BLBIS
        '
        Me.H_BLBIS.AutoSize = False
        Me.H_BLBIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLBIS.iBSAutoSelect = False
        Me.H_BLBIS.iBSFNr = 0
        Me.H_BLBIS.iBSMerkmal01 = Nothing
        Me.H_BLBIS.iBSMerkmal02 = Nothing
        Me.H_BLBIS.iBSPruefStatus = Nothing
        Me.H_BLBIS.iBSSMOD_ok = False
        Me.H_BLBIS.Location = New System.Drawing.Point(468, 127)
        Me.H_BLBIS.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLBIS.MaxLength = 10
        Me.H_BLBIS.Name = "H_BLBIS"
        Me.H_BLBIS.Size = New System.Drawing.Size(84, 25)
        Me.H_BLBIS.TabIndex = 21
        UltraToolTipInfo17.ToolTipText = "Bis zu diesem Aufmaßblatt/Abrechnungseinheit werden die Mengen berücksichtigt."
        UltraToolTipInfo17.ToolTipTitle = "Aufmaßblatt/Abrechnungseinheit"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLBIS, UltraToolTipInfo17)
        '
        'H_BLVON
        '
        Me.H_BLVON.AutoSize = False
        Me.H_BLVON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLVON.iBSAutoSelect = False
        Me.H_BLVON.iBSFNr = 0
        Me.H_BLVON.iBSMerkmal01 = Nothing
        Me.H_BLVON.iBSMerkmal02 = Nothing
        Me.H_BLVON.iBSPruefStatus = Nothing
        Me.H_BLVON.iBSSMOD_ok = False
        Me.H_BLVON.Location = New System.Drawing.Point(150, 127)
        Me.H_BLVON.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLVON.MaxLength = 10
        Me.H_BLVON.Name = "H_BLVON"
        Me.H_BLVON.Size = New System.Drawing.Size(94, 25)
        Me.H_BLVON.TabIndex = 20
        UltraToolTipInfo18.ToolTipText = "Ab diesem Aufmaßblatt/Abrechnungseinheit werden die Mengen berücksichtigt."
        UltraToolTipInfo18.ToolTipTitle = "Aufmaßblatt/Abrechnungseinheit"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLVON, UltraToolTipInfo18)
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(4, 229)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(548, 2)
        Me.IBSuGroupBox1.TabIndex = 911
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(4, 117)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(548, 2)
        Me.IBSuGroupBox3.TabIndex = 910
        '
        'IBSLabel11
        '
        Me.IBSLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(4, 334)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel11.TabIndex = 909
        Me.IBSLabel11.Text = "NEP Positionen"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo19.ToolTipTextFormatted = "Behandlung von <span style=""text-decoration:underline;"">NEP</span> Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel11, UltraToolTipInfo19)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(371, 264)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel7.TabIndex = 905
        Me.IBSLabel7.Text = "Prozent"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel7.Visible = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(350, 127)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel5.TabIndex = 903
        Me.IBSLabel5.Text = "Aufmaßblatt Bis"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(4, 127)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel4.TabIndex = 902
        Me.IBSLabel4.Text = "Aufmaßblatt Von"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UPANZ
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.UPANZ.DisplayLayout.Appearance = Appearance15
        Me.UPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.UPANZ.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.UPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.UPANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.UPANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.UPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.UPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.UPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.UPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.UPANZ.DisplayLayout.Override.CellAppearance = Appearance22
        Me.UPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.UPANZ.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.UPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.UPANZ.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.UPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.UPANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.UPANZ.DisplayLayout.Override.RowAppearance = Appearance25
        Me.UPANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UPANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.UPANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.UPANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.UPANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.UPANZ.iBSHilfe_Einsprung = Nothing
        Me.UPANZ.iBSMerkmal01 = Nothing
        Me.UPANZ.iBSMerkmal02 = Nothing
        Me.UPANZ.Location = New System.Drawing.Point(568, 258)
        Me.UPANZ.Name = "UPANZ"
        Me.UPANZ.Size = New System.Drawing.Size(580, 100)
        Me.UPANZ.TabIndex = 899
        Me.UPANZ.TabStop = False
        Me.UPANZ.Visible = False
        '
        'BLANZ
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = Appearance27
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = Appearance34
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = Appearance37
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(568, 158)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(580, 100)
        Me.BLANZ.TabIndex = 898
        Me.BLANZ.TabStop = False
        Me.BLANZ.Visible = False
        '
        'OZANZ
        '
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance39
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance46
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance49
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(568, 58)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(580, 100)
        Me.OZANZ.TabIndex = 897
        Me.OZANZ.TabStop = False
        '
        'IND_VON
        '
        Me.IND_VON.AutoSize = False
        Me.IND_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VON.iBSAutoSelect = False
        Me.IND_VON.iBSFNr = 0
        Me.IND_VON.iBSMerkmal01 = Nothing
        Me.IND_VON.iBSMerkmal02 = Nothing
        Me.IND_VON.iBSPruefStatus = Nothing
        Me.IND_VON.iBSSMOD_ok = False
        Me.IND_VON.Location = New System.Drawing.Point(450, 58)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(40, 25)
        Me.IND_VON.TabIndex = 6
        '
        'IND_BIS
        '
        Me.IND_BIS.AutoSize = False
        Me.IND_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_BIS.iBSAutoSelect = False
        Me.IND_BIS.iBSFNr = 0
        Me.IND_BIS.iBSMerkmal01 = Nothing
        Me.IND_BIS.iBSMerkmal02 = Nothing
        Me.IND_BIS.iBSPruefStatus = Nothing
        Me.IND_BIS.iBSSMOD_ok = False
        Me.IND_BIS.Location = New System.Drawing.Point(450, 83)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(40, 25)
        Me.IND_BIS.TabIndex = 16
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(490, 83)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(62, 25)
        Me.B_BIS.TabIndex = 894
        Me.B_BIS.TabStop = False
        UltraToolTipInfo20.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo20.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo20)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(490, 58)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(62, 25)
        Me.B_VON.TabIndex = 893
        Me.B_VON.TabStop = False
        UltraToolTipInfo21.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo21.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo21)
        Me.B_VON.UseVisualStyleBackColor = True
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(350, 83)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(100, 25)
        Me.POS_BIS.TabIndex = 15
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(310, 83)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 14
        '
        'ST2_BIS
        '
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(270, 83)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 13
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(230, 83)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 12
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(190, 83)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 11
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(150, 83)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 10
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(4, 83)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel1.TabIndex = 892
        Me.IBSLabel1.Text = "Position Bis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(350, 58)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(100, 25)
        Me.POS_VON.TabIndex = 5
        '
        'ST1_VON
        '
        Me.ST1_VON.AutoSize = False
        Me.ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_VON.iBSAutoSelect = False
        Me.ST1_VON.iBSFNr = 0
        Me.ST1_VON.iBSMerkmal01 = Nothing
        Me.ST1_VON.iBSMerkmal02 = Nothing
        Me.ST1_VON.iBSPruefStatus = Nothing
        Me.ST1_VON.iBSSMOD_ok = False
        Me.ST1_VON.Location = New System.Drawing.Point(310, 58)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 4
        '
        'ST2_VON
        '
        Me.ST2_VON.AutoSize = False
        Me.ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_VON.iBSAutoSelect = False
        Me.ST2_VON.iBSFNr = 0
        Me.ST2_VON.iBSMerkmal01 = Nothing
        Me.ST2_VON.iBSMerkmal02 = Nothing
        Me.ST2_VON.iBSPruefStatus = Nothing
        Me.ST2_VON.iBSSMOD_ok = False
        Me.ST2_VON.Location = New System.Drawing.Point(270, 58)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 3
        '
        'ST3_VON
        '
        Me.ST3_VON.AutoSize = False
        Me.ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_VON.iBSAutoSelect = False
        Me.ST3_VON.iBSFNr = 0
        Me.ST3_VON.iBSMerkmal01 = Nothing
        Me.ST3_VON.iBSMerkmal02 = Nothing
        Me.ST3_VON.iBSPruefStatus = Nothing
        Me.ST3_VON.iBSSMOD_ok = False
        Me.ST3_VON.Location = New System.Drawing.Point(230, 58)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 2
        '
        'ST4_VON
        '
        Me.ST4_VON.AutoSize = False
        Me.ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_VON.iBSAutoSelect = False
        Me.ST4_VON.iBSFNr = 0
        Me.ST4_VON.iBSMerkmal01 = Nothing
        Me.ST4_VON.iBSMerkmal02 = Nothing
        Me.ST4_VON.iBSPruefStatus = Nothing
        Me.ST4_VON.iBSSMOD_ok = False
        Me.ST4_VON.Location = New System.Drawing.Point(190, 58)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 1
        '
        'ST5_VON
        '
        Me.ST5_VON.AutoSize = False
        Me.ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_VON.iBSAutoSelect = False
        Me.ST5_VON.iBSFNr = 0
        Me.ST5_VON.iBSMerkmal01 = Nothing
        Me.ST5_VON.iBSMerkmal02 = Nothing
        Me.ST5_VON.iBSPruefStatus = Nothing
        Me.ST5_VON.iBSSMOD_ok = False
        Me.ST5_VON.Location = New System.Drawing.Point(150, 58)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 0
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(4, 58)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(107, 25)
        Me.OZ_Label.TabIndex = 891
        Me.OZ_Label.Text = "Position Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Controls.Add(Me.CB_EXL_ZWI)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_XPS)
        Me.IBSuGroupBox2.Controls.Add(Me.DRUVOR_KOM)
        Me.IBSuGroupBox2.Controls.Add(Me.LB_Drucker)
        Me.IBSuGroupBox2.Controls.Add(Me.LB_Druckvorlagen)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRW)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_PDF)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox2.Controls.Add(Me.DD_DRU)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_EXL)
        Me.IBSuGroupBox2.Controls.Add(Me.DD_DV)
        Me.IBSuGroupBox2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(7, 369)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(1141, 109)
        Me.IBSuGroupBox2.TabIndex = 417
        Me.IBSuGroupBox2.Text = "Ausgabetyp · Druckvorlage · Drucker"
        '
        'CB_EXL_ZWI
        '
        Me.CB_EXL_ZWI.iBSMerkmal01 = Nothing
        Me.CB_EXL_ZWI.iBSMerkmal02 = Nothing
        Me.CB_EXL_ZWI.Location = New System.Drawing.Point(439, 17)
        Me.CB_EXL_ZWI.Name = "CB_EXL_ZWI"
        Me.CB_EXL_ZWI.Size = New System.Drawing.Size(20, 25)
        Me.CB_EXL_ZWI.TabIndex = 873
        Me.CB_EXL_ZWI.TabStop = False
        UltraToolTipInfo22.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Vor der Übergabe" & _
            " nach Excel können die Daten noch bearbeitet werden.."
        UltraToolTipInfo22.ToolTipTitle = "Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL_ZWI, UltraToolTipInfo22)
        Me.CB_EXL_ZWI.UseVisualStyleBackColor = True
        '
        'CB_XPS
        '
        Me.CB_XPS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_XPS.iBSMerkmal01 = Nothing
        Me.CB_XPS.iBSMerkmal02 = Nothing
        Me.CB_XPS.Location = New System.Drawing.Point(349, 42)
        Me.CB_XPS.Name = "CB_XPS"
        Me.CB_XPS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_XPS.Size = New System.Drawing.Size(90, 25)
        Me.CB_XPS.TabIndex = 872
        Me.CB_XPS.TabStop = False
        Me.CB_XPS.Text = "XPS"
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Die Ausgabe erfolgt im Microsoft XPS Format (XML Paper Specification)." & _
            ""
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_XPS, UltraToolTipInfo23)
        Me.CB_XPS.UseVisualStyleBackColor = True
        Me.CB_XPS.Visible = False
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(436, 70)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(117, 25)
        Me.DRUVOR_KOM.TabIndex = 871
        UltraToolTipInfo24.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo24)
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(572, 45)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(150, 25)
        Me.LB_Drucker.TabIndex = 870
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(6, 45)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(430, 25)
        Me.LB_Druckvorlagen.TabIndex = 62
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(204, 17)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 53
        Me.CB_DRW.TabStop = False
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo25.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo25)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'CB_PDF
        '
        Me.CB_PDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(3, 17)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(90, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo26.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo26)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(107, 17)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(90, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben."
        UltraToolTipInfo27.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo27)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(245, 17)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 54
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo28.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo28)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(572, 17)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 56
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo29.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo29)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(567, 71)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(566, 24)
        Me.DD_DRU.TabIndex = 61
        UltraToolTipInfo30.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" & _
            "rden."
        UltraToolTipInfo30.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo30)
        '
        'CB_EXL
        '
        Me.CB_EXL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(349, 17)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(90, 25)
        Me.CB_EXL.TabIndex = 55
        Me.CB_EXL.TabStop = False
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo31.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        UltraToolTipInfo31.ToolTipTitle = "Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo31)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance51
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance52
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance53
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance56.BackColor = System.Drawing.SystemColors.Highlight
        Appearance56.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance56
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance57
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Appearance58.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance58
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance59.BackColor = System.Drawing.SystemColors.Control
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance59
        Appearance60.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance61
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(6, 70)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(430, 25)
        Me.DD_DV.TabIndex = 60
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(6, 488)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 418
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(706, 488)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(434, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_AUF, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1182, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator50, Me.tsm_ENDE, Me.ToolStripSeparator30})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(284, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(284, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(284, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator76, Me.tsm_OZ, Me.tsm_BL, Me.ToolStripSeparator41})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(121, 24)
        Me.tsm_AUF.Text = "&Aufsetzen mit..."
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(242, 6)
        '
        'tsm_OZ
        '
        Me.tsm_OZ.Name = "tsm_OZ"
        Me.tsm_OZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_OZ.Size = New System.Drawing.Size(245, 24)
        Me.tsm_OZ.Text = "&Positionsnummer"
        '
        'tsm_BL
        '
        Me.tsm_BL.Name = "tsm_BL"
        Me.tsm_BL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BL.Size = New System.Drawing.Size(245, 24)
        Me.tsm_BL.Text = "&Blattnummer"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(242, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_MIT_BT, Me.tsm_SS, Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.tsm_Meldung, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_MIT_BT
        '
        Me.tsm_MIT_BT.CheckOnClick = True
        Me.tsm_MIT_BT.Name = "tsm_MIT_BT"
        Me.tsm_MIT_BT.Size = New System.Drawing.Size(315, 24)
        Me.tsm_MIT_BT.Text = "Beträge und Stunden der Positionen"
        Me.tsm_MIT_BT.ToolTipText = "Die Soll- und Istwerte der jeweiligen Position werden (zusätzlich zu den Mengen) " & _
            "ausgewiesen."
        '
        'tsm_SS
        '
        Me.tsm_SS.CheckOnClick = True
        Me.tsm_SS.Name = "tsm_SS"
        Me.tsm_SS.Size = New System.Drawing.Size(315, 24)
        Me.tsm_SS.Text = "Mit Stufensummen"
        Me.tsm_SS.ToolTipText = "Text und Summen der einzelnen Stufen werden ausgewiesen."
        Me.tsm_SS.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(315, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_Meldung
        '
        Me.tsm_Meldung.CheckOnClick = True
        Me.tsm_Meldung.Name = "tsm_Meldung"
        Me.tsm_Meldung.Size = New System.Drawing.Size(315, 24)
        Me.tsm_Meldung.Text = "Info nach Druckende"
        Me.tsm_Meldung.ToolTipText = "Nach Druckende die Anzahl gedruckter Positionen anzeigen"
        Me.tsm_Meldung.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(312, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.ToolStripSeparator5, Me.tsbHardCopy, Me.ToolStripSeparator4, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1182, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(406, 488)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(300, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(6, 488)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(400, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL373
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1182, 553)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "KAL373"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL373 - Mengen - Soll/Istvergleich"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MEME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
