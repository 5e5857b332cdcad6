' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and in the containers their names and the screen's code imply, and carry texts.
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
        ' The texts say what each handler or the code that reads the control does, in the form the
        ' other screens give the same names; B_BA's, B_NEU's count, TEXT_NEU_Label's and the keys'
        ' texts during a print are those the code sets. The menus hold their items as the handlers'
        ' ShowDropDown calls imply (tsm_OPTIONEN > tsm_ZBA).
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F7.Text = "F7: Ende"
        Me.F8.Text = "F8: OK"
        Me.START_GE.Text = "Gesamt"
        Me.B_SUCH.Text = "Suchen"
        Me.B_NEU.Text = "Alle Neuen"
        Me.B_MONAT.Text = "Monatsrechnungen"
        Me.B_RENEU.Text = "Rechnungen erzeugen"
        Me.B_AB.Text = "Abbruch"
        Me.B_DRUVOR.Text = "-->Vorlage"
        Me.B_OUTLOOK.Text = "Anschreiben"
        Me.CB_PDF.Text = "PDF"
        Me.CB_PDF_1.Text = "Je Rechnung eine PDF"
        Me.CB_DMS.Text = "DMS"
        Me.CB_VOR.Text = "Vorschau"
        Me.CB_DRD.Text = "Drucker"
        Me.CB_DRW.Text = "Drucker wählen"
        Me.CB_WARTEN.Text = "Auf Verteiler warten"
        Me.CB_BA.Text = "Bauakte"
        Me.CB_EMAIL.Text = "eMail"
        Me.CB_ZUG.Text = "ZUGFeRD"
        Me.CB_XRECHNUNG.Text = "XRechnung"
        Me.CB_PROFO.Text = "Proforma-Rechnung"
        Me.CB_BTL.Text = "Betrefftext 1 löschen"
        Me.IBSLabel1.Text = "Typ"
        Me.IBSLabel3.Text = "Belegkreis"
        Me.IBSLabel11.Text = "Druckdatum"
        Me.IBSLabel7.Text = "Leistungsdatum"
        Me.IBSLabel13.Text = "Unser Zeichen"
        Me.IBSLabel9.Text = "Absender"
        Me.IBSLabel2.Text = "Rechnungsnummer Von/Bis"
        Me.IBSLabel4.Text = "Anzahl"
        Me.IBSLabel6.Text = "Betreff"
        Me.IBSLabel8.Text = "Bank"
        Me.IBSLabel5.Text = "Zielbelegkreis"
        Me.IBSLabel10.Text = "Umsatzsteuer"
        Me.DATUM_Label.Text = "Leistungsdatum"
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.IBSuGroupBox3.Text = "Druckdaten"
        Me.IBSuGroupBox2.Text = "Ausgabe"
        Me.IBSuGroupBox1.Text = "Rechnung"
        Me.GB_DV.Text = "Druckvorlage"
        Me.GB_VOR.Text = "Monatsrechnungen"
        Me.tipFTaste.SetToolTip(Me.SB_VT, "Anzahl der Ausgaben bzw. Verteiler")
        Me.tipFTaste.SetToolTip(Me.DD_BANK, "Die eigene Bankverbindung zur Rechnungsstellung.")
        Me.tipFTaste.SetToolTip(Me.B_OUTLOOK, "Anschreibendatei für den Rechnungsversand wählen")
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        Me.tsm_AUFSETZEN.Text = "&Aufsetzen mit..."
        Me.tsm_AUFSETZEN_DATUM.Text = "Druckdatum"
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        Me.tsm_OPTIONEN.Text = "&Optionen"
        Me.tsm_RNRVON.Text = "Beim Start mit 'Rechnungsnummer Von' aufsetzen"
        Me.tsm_ORG.Text = "Zuerst alle Originale drucken"
        Me.tsm_ORG.ToolTipText = "Aktiviert: Es werden erst alle Rechnungen der 1. Ausfertigung gedruckt, dann alle der 2. ..."
        Me.tsm_P13.Text = "§13 Berücksichtigung"
        Me.tsm_P13.ToolTipText = "Aktiviert: Bei §13 Rechnungen wird die Mehrwertsteuer nicht ausgewiesen."
        Me.tsm_ZB.Text = "Zahlungsziele nur mit Werktagen berechnen"
        Me.tsm_ZB.ToolTipText = "Aktiviert: Bei den Zahlungszielen zählen nur die Tage Montag bis Freitag."
        Me.tsm_DRUNA.Text = "Nachlaß/Zulage der Positionen ausweisen"
        Me.tsm_DRUNA.ToolTipText = "Aktiviert: Ein vorhandener Nachlaß/Zulage einer Position wird ausgewiesen."
        Me.tsm_RESUM.Text = "Nettosumme aller Rechnungen anzeigen"
        Me.tsm_BAUS.Text = "Keine Blocksummen ausweisen"
        Me.tsm_AZNETTO.Text = "Abzüge bei Abschlagsrechnungen netto"
        Me.tsm_AZNETTO.ToolTipText = "Aktiviert: Bei Abschlagsrechnungen werden die Abzüge vor der Mehrwertsteuer vom Nettobetrag abgezogen."
        Me.tsm_AUF.Text = "Aufteilung Lohn/Stoff ausweisen"
        Me.tsm_AUF.ToolTipText = "Aktiviert: Die Aufteilung nach Lohn und Stoff [Werkzeugleiste] wird ausgewiesen."
        Me.tsm_ZBA.Text = "Dateiname in der Bauakte"
        Me.tsm_ZBA_OHNE.Text = "Rechnungsnummer"
        Me.tsm_ZBA_DAT.Text = "Rechnungsnummer + Datum"
        Me.tsm_ZBA_DATU.Text = "Rechnungsnummer + Datum + Uhrzeit"
        Me.tsm_ZBA_NAME.Text = "Mit Benutzername"
        Me.tsm_OUTLOOK.Text = "eMail über Outlook"
        Me.tsm_OUTLOOK.ToolTipText = "Aktiviert: Mail's werden über den Outlook Mail Client versendet bzw. vorher angezeigt."
        Me.tsm_Proto.Text = "Protokoll der Outlookübergabe"
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_TON.Text = "Programmendeton"
        Me.ToolStripMenuItem1.Text = "?"
        Me.ToolStripMenuItem1.ToolTipText = "Unterstützung für dieses Programm"
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        Me.tsm_INFO_I.Text = "Programminformation"
        Me.tsm_I_Höhne.Text = "Systemhaus Musterstadt · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Höhne.ToolTipText = "System, Datenbanken"
        Me.tsm_I_Breukel.Text = "M. Muster · 01234 567891 · support@entwickler.example"
        Me.tsm_I_Breukel.ToolTipText = "Bauauftragsrechnung"
        Me.tsm_I_Bumb.Text = "M. Fenrivia · 01234 56781 · m_fenrivia@edv-privito.example"
        Me.tsm_I_Bumb.ToolTipText = "Bauauftragsrechnung"
        Me.tsm_I_Beck.Text = "U. Galdavel · 01234 5678902 · u_galdavel@edv-privito.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        Me.tsm_FAVI.Text = "Fernwartung"
        Me.tsb_HardCopy.Text = "Hardcopy"
        Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
        Me.tsb_CALC.Text = "Rechner"
        Me.tsb_NORM.Text = "Maske normieren"
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        Me.tstb_AUF_LO.ToolTipText = "Aufteilung: Lohnanteil in % vom Nettobetrag, ab 100 als Betrag"
        Me.tstb_AUF_MA.ToolTipText = "Aufteilung: Stoffanteil in % vom Nettobetrag, ab 100 als Betrag"
        Me.tstb_AUF_TX.ToolTipText = "Aufteilung: Text mit #L [Lohnbetrag] und #M [Stoffbetrag]"
        Me.tstb_AUF_LO.Width = 40
        Me.tstb_AUF_MA.Width = 40
        Me.tstb_AUF_TX.Width = 200
        ' The options a click switches, as their handlers and the print read them from Checked.
        For Each item As System.Windows.Forms.ToolStripMenuItem In New System.Windows.Forms.ToolStripMenuItem() {Me.tsm_RNRVON, Me.tsm_ORG, Me.tsm_P13, Me.tsm_ZB, Me.tsm_DRUNA, Me.tsm_RESUM, Me.tsm_BAUS, Me.tsm_AZNETTO, Me.tsm_AUF, Me.tsm_ZBA_OHNE, Me.tsm_ZBA_DAT, Me.tsm_ZBA_DATU, Me.tsm_ZBA_NAME, Me.tsm_OUTLOOK, Me.tsm_Proto, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.tsm_CENTER}
            item.CheckOnClick = True
        Next
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_AUFSETZEN, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator13, Me.tsm_ENDE})
        Me.tsm_AUFSETZEN.DropDownItems.Add(Me.tsm_AUFSETZEN_DATUM)
        Me.tsm_ZBA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_ZBA_OHNE, Me.tsm_ZBA_DAT, Me.tsm_ZBA_DATU, Me.ToolStripSeparator8, Me.tsm_ZBA_NAME})
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_RNRVON, Me.ToolStripSeparator2, Me.tsm_ORG, Me.tsm_P13, Me.tsm_ZB, Me.tsm_DRUNA, Me.tsm_RESUM, Me.tsm_BAUS, Me.tsm_AZNETTO, Me.tsm_AUF, Me.ToolStripSeparator7, Me.tsm_ZBA, Me.ToolStripSeparator9, Me.tsm_OUTLOOK, Me.tsm_Proto, Me.ToolStripSeparator10, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON})
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Höhne, Me.ToolStripSeparator79, Me.tsm_I_Breukel, Me.tsm_I_Bumb, Me.ToolStripSeparator80, Me.tsm_I_Beck, Me.ToolStripSeparator81})
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator3, Me.tsm_FAVI})
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem1})
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_HardCopy, Me.tsb_CALC, Me.ToolStripSeparator1, Me.tsb_NORM, Me.ToolStripSeparator5, Me.tstb_AUF_LO, Me.tstb_AUF_MA, Me.tstb_AUF_TX})
        ' Each row of a container: labels before the fields they name, check boxes and buttons as
        ' wide as their texts in the bold font the screen may take (L_SCHRIST).
        Dim reihe = Sub(behaelter As System.Windows.Forms.Control, x As Integer, y As Integer, ctls As System.Windows.Forms.Control())
                        For Each ctl As System.Windows.Forms.Control In ctls
                            Dim breite As Integer = System.Windows.Forms.TextRenderer.MeasureText(ctl.Text, New System.Drawing.Font(ctl.Font, System.Drawing.FontStyle.Bold)).Width
                            If TypeOf ctl Is System.Windows.Forms.Label Then ctl.Width = breite + 4
                            If TypeOf ctl Is System.Windows.Forms.CheckBox Then ctl.Width = breite + 24
                            If TypeOf ctl Is System.Windows.Forms.Button OrElse TypeOf ctl Is Infragistics.Win.Misc.UltraButton Then ctl.Width = Math.Max(ctl.Width, breite + 16)
                            ctl.Location = New System.Drawing.Point(x, y + If(TypeOf ctl Is System.Windows.Forms.Label, 4, If(TypeOf ctl Is System.Windows.Forms.CheckBox, 1, 0)))
                            behaelter.Controls.Add(ctl)
                            x += ctl.Width + 6
                        Next
                    End Sub
        ' IBSuGroupBox3: the list's type and series and the dates and signs printed on the invoice.
        Me.H_TYP.Width = 100
        Me.DD_BKR.Width = 120
        Me.H_DATUM.Width = 95
        Me.H_LDATUM.Width = 95
        Me.H_UZEI.Width = 80
        Me.BIETER.Width = 81
        reihe(Me.IBSuGroupBox3, 8, 20, {Me.IBSLabel1, Me.H_TYP, Me.IBSLabel3, Me.DD_BKR, Me.IBSLabel11, Me.H_DATUM, Me.IBSLabel7, Me.H_LDATUM, Me.IBSLabel13, Me.H_UZEI})
        reihe(Me.IBSuGroupBox3, 8, 48, {Me.IBSLabel9, Me.BIETER})
        Me.IBSuGroupBox3.SetBounds(8, 54, 978, 78)
        ' Above the list its search, the new and monthly invoices and the range of numbers to print.
        Me.SUEIN.Width = 160
        Me.B_NEU.Width = 110
        Me.RNR_VON.Width = 80
        Me.RNR_BIS.Width = 80
        reihe(Me, 8, 138, {Me.SUEIN, Me.B_SUCH, Me.B_NEU, Me.B_MONAT, Me.IBSLabel2, Me.RNR_VON, Me.RNR_BIS})
        ' Panel1 holds the list; PANEL_VOR, the monthly invoices' panel that B_MONAT shows, over its
        ' lower part.
        Me.RKANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Controls.Add(Me.RKANZ)
        Me.Panel1.SetBounds(8, 168, 978, 410)
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Z_BKR.Width = 150
        Me.TEXT_NEU.Width = 300
        Me.LDATUM.Width = 110
        Me.DD_UST.Width = 220
        For Each paar As System.Windows.Forms.Control() In New System.Windows.Forms.Control()() {New System.Windows.Forms.Control() {Me.IBSLabel5, Me.Z_BKR}, New System.Windows.Forms.Control() {Me.TEXT_NEU_Label, Me.TEXT_NEU}, New System.Windows.Forms.Control() {Me.DATUM_Label, Me.LDATUM}, New System.Windows.Forms.Control() {Me.IBSLabel10, Me.DD_UST}}
            ' The labels stand above their fields: TEXT_NEU_Label takes the code's longer text.
            paar(0).AutoSize = True
            paar(0).Location = New System.Drawing.Point(If(paar(1) Is Me.Z_BKR, 8, Me.GB_VOR.Controls(Me.GB_VOR.Controls.Count - 1).Right + 8), 18)
            paar(1).Location = New System.Drawing.Point(paar(0).Left, 34)
            Me.GB_VOR.Controls.AddRange(paar)
        Next
        reihe(Me.GB_VOR, 8, 64, {Me.CB_BTL, Me.B_RENEU, Me.B_AB})
        Me.GB_VOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_VOR.Controls.Add(Me.GB_VOR)
        Me.PANEL_VOR.SetBounds(8, 472, 978, 100)
        Me.PANEL_VOR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' IBSuGroupBox2: the output; BT_OUTLOOK widens over the bank and the e-invoice boxes it hides.
        Me.SB_VT.Width = 50
        Me.DD_DRU.Width = 200
        Me.BT_OUTLOOK.Width = 100
        Me.DD_BANK.Width = 200
        Me.B_BA.Width = 300
        reihe(Me.IBSuGroupBox2, 8, 20, {Me.IBSLabel4, Me.SB_VT, Me.CB_PDF, Me.CB_PDF_1, Me.CB_DMS, Me.CB_VOR, Me.CB_DRD, Me.CB_DRW})
        reihe(Me.IBSuGroupBox2, 8, 48, {Me.CB_EMAIL, Me.B_OUTLOOK, Me.IBSLabel6, Me.BT_OUTLOOK, Me.IBSLabel8, Me.DD_BANK, Me.CB_ZUG, Me.CB_XRECHNUNG})
        reihe(Me.IBSuGroupBox2, 8, 76, {Me.CB_WARTEN, Me.CB_BA, Me.B_BA, Me.LB_Drucker, Me.DD_DRU})
        Me.BT_OUTLOOK.BringToFront()
        Me.IBSuGroupBox2.SetBounds(8, 584, 978, 104)
        ' GB_DV: the template over its list, the comment box beside it where the code puts it back.
        Me.LB_Druckvorlagen.AutoSize = True
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(8, 18)
        Me.DD_DV.SetBounds(8, 34, 319, 21)
        Me.DRUVOR_KOM.SetBounds(335, 34, 100, 21)
        Me.GB_DV.Controls.AddRange(New System.Windows.Forms.Control() {Me.LB_Druckvorlagen, Me.DD_DV, Me.DRUVOR_KOM})
        reihe(Me.GB_DV, 443, 33, {Me.B_DRUVOR})
        Me.GB_DV.SetBounds(8, 692, 640, 66)
        reihe(Me.IBSuGroupBox1, 8, 32, {Me.CB_PROFO})
        Me.IBSuGroupBox1.SetBounds(656, 692, 330, 66)
        For Each gb As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.IBSuGroupBox2, Me.GB_DV, Me.IBSuGroupBox1}
            gb.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Next
        ' The function keys in a row below; the progress bar, shown only while a print lasts, at the
        ' right of the menu line; the two RTF boxes only turn texts into plain text.
        reihe(Me, 8, 766, {Me.START_GE, Me.F5, Me.F7, Me.F8})
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.START_GE, Me.F5, Me.F7, Me.F8}
            ctl.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Next
        Me.UPB.SetBounds(490, 2, 495, 20)
        Me.UPB.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.RichTextBox.Visible = False
        Me.RichTextBox1.Visible = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.UPB, Me.PANEL_VOR, Me.Panel1, Me.IBSuGroupBox3, Me.IBSuGroupBox2, Me.GB_DV, Me.IBSuGroupBox1, Me.RichTextBox, Me.RichTextBox1, Me.ts_PGM, Me.mnuPGM})
        Me.MainMenuStrip = Me.mnuPGM
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(994, 818)
        Me.Name = "KAL380"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
