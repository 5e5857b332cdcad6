' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and are placed in rows; the screen's code does the rest.
Partial Class KAL380

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_BA = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SB_VT = New System.Windows.Forms.NumericUpDown()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ORG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.PANEL_VOR = New System.Windows.Forms.Panel()
        Me.GB_VOR = New System.Windows.Forms.GroupBox()
        Me.B_AB = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.Z_BKR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LDATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.DATUM_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_BTL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.tsm_RDATUM = New ToolStripMenuItem()
        Me.CB_WARTEN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ToolStripSeparator5 = New ToolStripSeparator()
        Me.tsb_HardCopy = New ToolStripButton()
        Me.tsm_P13 = New ToolStripMenuItem()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_LDATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New ComboBox()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.RNR_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.RNR_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tsm_RNRVON = New ToolStripMenuItem()
        Me.ToolStripSeparator7 = New ToolStripSeparator()
        Me.tsm_ZBA_OHNE = New ToolStripMenuItem()
        Me.tsm_ZBA_DAT = New ToolStripMenuItem()
        Me.tsm_ZBA_DATU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ZBA_NAME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_AUF_LO = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_AUF_MA = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_AUF_TX = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ZB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DRUNA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RESUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BAUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.tsm_AZNETTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.BIETER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.CB_DMS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.tsm_AUFSETZEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFSETZEN_DATUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.CB_EMAIL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_OUTLOOK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.BT_OUTLOOK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Höhne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Breukel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Bumb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.CB_ZUG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_XRECHNUNG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_BANK = New System.Windows.Forms.ComboBox()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_UST = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OUTLOOK = New System.Windows.Forms.ToolStripMenuItem()
        Me.CB_PDF_1 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.tsm_Proto = New System.Windows.Forms.ToolStripMenuItem()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_DRUVOR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_DV = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_PGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_PROFO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ZBA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_UZEI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_TYP = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_BKR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.RKANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.B_MONAT = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.B_NEU = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TEXT_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_RENEU = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.TEXT_NEU_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.tsm_I_Valnolio = New ToolStripMenuItem()
        Me.tsm_I_Miberen = New ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New ToolStripMenuItem()
        Me.SuspendLayout()
        Me.CB_PDF.Name = "CB_PDF"
        Me.B_BA.Name = "B_BA"
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.SB_VT.Name = "SB_VT"
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_DRD.Name = "CB_DRD"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.tsm_ORG.Name = "tsm_ORG"
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.PANEL_VOR.Name = "PANEL_VOR"
        Me.GB_VOR.Name = "GB_VOR"
        Me.B_AB.Name = "B_AB"
        Me.Z_BKR.Name = "Z_BKR"
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.LDATUM.Name = "LDATUM"
        Me.DATUM_Label.Name = "DATUM_Label"
        Me.CB_BTL.Name = "CB_BTL"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.tsm_RDATUM.Name = "tsm_RDATUM"
        Me.CB_WARTEN.Name = "CB_WARTEN"
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.tsb_HardCopy.Name = "tsb_HardCopy"
        Me.tsm_P13.Name = "tsm_P13"
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.H_LDATUM.Name = "H_LDATUM"
        Me.CB_DRW.Name = "CB_DRW"
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.DD_DRU.Name = "DD_DRU"
        Me.F7.Name = "F7"
        Me.F5.Name = "F5"
        Me.RNR_VON.Name = "RNR_VON"
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.RNR_BIS.Name = "RNR_BIS"
        Me.tsm_RNRVON.Name = "tsm_RNRVON"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.tsm_ZBA_OHNE.Name = "tsm_ZBA_OHNE"
        Me.tsm_ZBA_DAT.Name = "tsm_ZBA_DAT"
        Me.tsm_ZBA_DATU.Name = "tsm_ZBA_DATU"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.tsm_ZBA_NAME.Name = "tsm_ZBA_NAME"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.tstb_AUF_LO.Name = "tstb_AUF_LO"
        Me.tstb_AUF_MA.Name = "tstb_AUF_MA"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TON.Name = "tsm_TON"
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.tstb_AUF_TX.Name = "tstb_AUF_TX"
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.tsm_ZB.Name = "tsm_ZB"
        Me.tsm_DRUNA.Name = "tsm_DRUNA"
        Me.tsm_RESUM.Name = "tsm_RESUM"
        Me.tsm_BAUS.Name = "tsm_BAUS"
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.RichTextBox.Name = "RichTextBox"
        Me.tsm_AZNETTO.Name = "tsm_AZNETTO"
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.BIETER.Name = "BIETER"
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.CB_DMS.Name = "CB_DMS"
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.tsm_AUFSETZEN.Name = "tsm_AUFSETZEN"
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.tsm_AUFSETZEN_DATUM.Name = "tsm_AUFSETZEN_DATUM"
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.CB_EMAIL.Name = "CB_EMAIL"
        Me.B_OUTLOOK.Name = "B_OUTLOOK"
        Me.BT_OUTLOOK.Name = "BT_OUTLOOK"
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.tsm_I_Höhne.Name = "tsm_I_Höhne"
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.tsm_I_Breukel.Name = "tsm_I_Breukel"
        Me.tsm_I_Bumb.Name = "tsm_I_Bumb"
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.CB_ZUG.Name = "CB_ZUG"
        Me.CB_XRECHNUNG.Name = "CB_XRECHNUNG"
        Me.DD_BANK.Name = "DD_BANK"
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.DD_UST.Name = "DD_UST"
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.tsm_OUTLOOK.Name = "tsm_OUTLOOK"
        Me.CB_PDF_1.Name = "CB_PDF_1"
        Me.tsm_Proto.Name = "tsm_Proto"
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.START_GE.Name = "START_GE"
        Me.Panel1.Name = "Panel1"
        Me.F8.Name = "F8"
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.DD_DV.Name = "DD_DV"
        Me.B_DRUVOR.Name = "B_DRUVOR"
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.GB_DV.Name = "GB_DV"
        Me.mnuPGM.Name = "mnuPGM"
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.ts_PGM.Name = "ts_PGM"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.UPB.Name = "UPB"
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.CB_PROFO.Name = "CB_PROFO"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_ZBA.Name = "tsm_ZBA"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.H_DATUM.Name = "H_DATUM"
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.H_UZEI.Name = "H_UZEI"
        Me.H_TYP.Name = "H_TYP"
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.DD_BKR.Name = "DD_BKR"
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.RKANZ.Name = "RKANZ"
        Me.B_MONAT.Name = "B_MONAT"
        Me.B_NEU.Name = "B_NEU"
        Me.SUEIN.Name = "SUEIN"
        Me.B_SUCH.Name = "B_SUCH"
        Me.TEXT_NEU.Name = "TEXT_NEU"
        Me.B_RENEU.Name = "B_RENEU"
        Me.TEXT_NEU_Label.Name = "TEXT_NEU_Label"
        Me.CB_BA.Name = "CB_BA"
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_ORG, Me.tsm_FAVI, Me.tsm_RDATUM, Me.tsm_P13, Me.tsm_RNRVON, Me.tsm_ZBA_OHNE, Me.tsm_ZBA_DAT, Me.tsm_ZBA_DATU, Me.tsm_ZBA_NAME, Me.tsm_AUF, Me.tsm_TT, Me.tsm_TON, Me.tsm_ZB, Me.tsm_DRUNA, Me.tsm_RESUM, Me.tsm_BAUS, Me.tsm_FUNKTIONEN, Me.tsm_NORM, Me.tsm_SCHRIST, Me.tsm_AZNETTO, Me.tsm_CENTER, Me.tsm_ENDE, Me.tsm_AUFSETZEN, Me.tsm_AUFSETZEN_DATUM, Me.tsm_INFO_I, Me.tsm_I_Höhne, Me.tsm_I_Breukel, Me.tsm_I_Bumb, Me.tsm_I_Beck, Me.tsm_OUTLOOK, Me.tsm_Proto, Me.tsm_OPTIONEN, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.tsm_INFO, Me.tsm_ZBA, Me.tsm_I_Valnolio, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia})
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_HardCopy, Me.tstb_AUF_LO, Me.tstb_AUF_MA, Me.tstb_AUF_TX, Me.tsb_NORM, Me.tsb_CALC})
        Me.Controls.Add(Me.CB_PDF)
        Me.Controls.Add(Me.B_BA)
        Me.Controls.Add(Me.IBSuGroupBox2)
        Me.Controls.Add(Me.IBSLabel4)
        Me.Controls.Add(Me.SB_VT)
        Me.Controls.Add(Me.CB_VOR)
        Me.Controls.Add(Me.CB_DRD)
        Me.Controls.Add(Me.PANEL_VOR)
        Me.Controls.Add(Me.GB_VOR)
        Me.Controls.Add(Me.B_AB)
        Me.Controls.Add(Me.Z_BKR)
        Me.Controls.Add(Me.IBSLabel5)
        Me.Controls.Add(Me.LDATUM)
        Me.Controls.Add(Me.DATUM_Label)
        Me.Controls.Add(Me.CB_BTL)
        Me.Controls.Add(Me.CB_WARTEN)
        Me.Controls.Add(Me.IBSLabel6)
        Me.Controls.Add(Me.IBSLabel7)
        Me.Controls.Add(Me.H_LDATUM)
        Me.Controls.Add(Me.CB_DRW)
        Me.Controls.Add(Me.LB_Drucker)
        Me.Controls.Add(Me.DD_DRU)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.RNR_VON)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.RNR_BIS)
        Me.Controls.Add(Me.RichTextBox)
        Me.Controls.Add(Me.BIETER)
        Me.Controls.Add(Me.IBSLabel9)
        Me.Controls.Add(Me.CB_DMS)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.CB_EMAIL)
        Me.Controls.Add(Me.B_OUTLOOK)
        Me.Controls.Add(Me.BT_OUTLOOK)
        Me.Controls.Add(Me.CB_ZUG)
        Me.Controls.Add(Me.CB_XRECHNUNG)
        Me.Controls.Add(Me.DD_BANK)
        Me.Controls.Add(Me.IBSLabel8)
        Me.Controls.Add(Me.DD_UST)
        Me.Controls.Add(Me.CB_PDF_1)
        Me.Controls.Add(Me.IBSLabel10)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.LB_Druckvorlagen)
        Me.Controls.Add(Me.DD_DV)
        Me.Controls.Add(Me.B_DRUVOR)
        Me.Controls.Add(Me.DRUVOR_KOM)
        Me.Controls.Add(Me.GB_DV)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.IBSuGroupBox1)
        Me.Controls.Add(Me.CB_PROFO)
        Me.Controls.Add(Me.IBSuGroupBox3)
        Me.Controls.Add(Me.IBSLabel11)
        Me.Controls.Add(Me.H_DATUM)
        Me.Controls.Add(Me.IBSLabel13)
        Me.Controls.Add(Me.H_UZEI)
        Me.Controls.Add(Me.H_TYP)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.DD_BKR)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.RKANZ)
        Me.Controls.Add(Me.B_MONAT)
        Me.Controls.Add(Me.B_NEU)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.B_SUCH)
        Me.Controls.Add(Me.TEXT_NEU)
        Me.Controls.Add(Me.B_RENEU)
        Me.Controls.Add(Me.TEXT_NEU_Label)
        Me.Controls.Add(Me.CB_BA)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.MainMenuStrip = Me.mnuPGM
        Dim x As Integer = 8, y As Integer = 64, h As Integer = 0
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.CB_PDF, Me.B_BA, Me.IBSuGroupBox2, Me.IBSLabel4, Me.SB_VT, Me.CB_VOR, Me.CB_DRD, Me.PANEL_VOR, Me.GB_VOR, Me.B_AB, Me.Z_BKR, Me.IBSLabel5, Me.LDATUM, Me.DATUM_Label, Me.CB_BTL, Me.CB_WARTEN, Me.IBSLabel6, Me.IBSLabel7, Me.H_LDATUM, Me.CB_DRW, Me.LB_Drucker, Me.DD_DRU, Me.F7, Me.F5, Me.RNR_VON, Me.IBSLabel2, Me.RNR_BIS, Me.RichTextBox, Me.BIETER, Me.IBSLabel9, Me.CB_DMS, Me.RichTextBox1, Me.CB_EMAIL, Me.B_OUTLOOK, Me.BT_OUTLOOK, Me.CB_ZUG, Me.CB_XRECHNUNG, Me.DD_BANK, Me.IBSLabel8, Me.DD_UST, Me.CB_PDF_1, Me.IBSLabel10, Me.START_GE, Me.Panel1, Me.F8, Me.LB_Druckvorlagen, Me.DD_DV, Me.B_DRUVOR, Me.DRUVOR_KOM, Me.GB_DV, Me.UPB, Me.IBSuGroupBox1, Me.CB_PROFO, Me.IBSuGroupBox3, Me.IBSLabel11, Me.H_DATUM, Me.IBSLabel13, Me.H_UZEI, Me.H_TYP, Me.IBSLabel1, Me.DD_BKR, Me.IBSLabel3, Me.RKANZ, Me.B_MONAT, Me.B_NEU, Me.SUEIN, Me.B_SUCH, Me.TEXT_NEU, Me.B_RENEU, Me.TEXT_NEU_Label, Me.CB_BA}
            If x + ctl.Width > 1200 Then x = 8 : y += h + 8 : h = 0
            ctl.Location = New System.Drawing.Point(x, y)
            x += ctl.Width + 8 : h = Math.Max(h, ctl.Height)
        Next
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1216, 720)
        Me.Name = "KAL380"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
