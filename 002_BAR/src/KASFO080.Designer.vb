Imports CYLARIA.ENTW.iBS

Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()


        components = New Global.System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASFO080))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel/PDF", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Stichwörtern", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo79 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo86 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo87 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sonderbehandlung einzelner Formeln", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo92 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ergebnisvariable der Nebenformel, wird dann in der Hauptformel eingesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.Default, "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", Infragistics.Win.ToolTipImage.Default, "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PANRELI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EXCEL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.Panel_LI = New System.Windows.Forms.Panel()
        Me.FOANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel_RE = New System.Windows.Forms.Panel()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.MIN10 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX10 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE10 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR10 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN09 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX09 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE09 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR09 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN08 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX08 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN07 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX07 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN06 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX06 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN05 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX05 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN04 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX04 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN03 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX03 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MIN02 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX02 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_P01 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.MIN01 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MAX01 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.VBE01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VAR01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NERG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NFOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.HFOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.Panel_LI.SuspendLayout()
        CType(Me.FOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RE.SuspendLayout()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.MIN10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_P01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MIN01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAX01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VBE01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VAR01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NERG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NFOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_380, Me.ToolStripSeparator15, Me.tsb_CALC, Me.ToolStripSeparator16, Me.tsb_EDITOR, Me.ToolStripSeparator18, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_QUICKY, Me.ToolStripSeparator17, Me.tsb_LOESCHEN, Me.ToolStripSeparator7, Me.ToolStripSeparator22, Me.tsb_PANRELI, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator26})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1092, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_PANRELI
        '
        Me.tsb_PANRELI.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_PANRELI.CheckOnClick = True
        Me.tsb_PANRELI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PANRELI.Image = My.Resources.Resources.redo_16
        Me.tsb_PANRELI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PANRELI.Name = "tsb_PANRELI"
        Me.tsb_PANRELI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_PANRELI.ToolTipText = "Vertauschen: Liste <> Anzeige"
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
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1092, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator19, Me.tsm_NORM, Me.ToolStripSeparator14, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(269, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator12})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(228, 24)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(142, 24)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(142, 24)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(142, 24)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(142, 24)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(142, 24)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(157, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(161, 28)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(160, 24)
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
        Me.F8.Location = New System.Drawing.Point(687, 646)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 60
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(363, 546)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 58
        UltraToolTipInfo8.ToolTipText = "Übergabe und Anzeige in Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo8)
        Me.B_EXCEL.UseVisualStyleBackColor = True
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(165, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(168, 24)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(165, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(168, 24)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 945)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(554, 646)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 61
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1092, 580)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_LI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_RE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1088, 578)
        Me.SPLITTER_VER.SplitterDistance = 399
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'Panel_LI
        '
        Me.Panel_LI.Controls.Add(Me.FOANZ)
        Me.Panel_LI.Controls.Add(Me.SUEIN)
        Me.Panel_LI.Controls.Add(Me.B_EXCEL)
        Me.Panel_LI.Controls.Add(Me.DRANZ)
        Me.Panel_LI.Controls.Add(Me.B_SUCH)
        Me.Panel_LI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_LI.Location = New System.Drawing.Point(0, 0)
        Me.Panel_LI.Name = "Panel_LI"
        Me.Panel_LI.Size = New System.Drawing.Size(395, 574)
        Me.Panel_LI.TabIndex = 819
        '
        'FOANZ
        '
        Me.FOANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FOANZ.DisplayLayout.Appearance = Appearance2
        Me.FOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.FOANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.FOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.FOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.FOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.FOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FOANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.FOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.FOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.FOANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.FOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.FOANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.FOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.FOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FOANZ.iBSHilfe_Einsprung = Nothing
        Me.FOANZ.iBSMerkmal01 = Nothing
        Me.FOANZ.iBSMerkmal02 = Nothing
        Me.FOANZ.Location = New System.Drawing.Point(0, 0)
        Me.FOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FOANZ.Name = "FOANZ"
        Me.FOANZ.Size = New System.Drawing.Size(395, 540)
        Me.FOANZ.TabIndex = 60
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(2, 546)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(331, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo7.ToolTipText = "Suchen nach Stichwörtern"
        UltraToolTipInfo7.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo7)
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance23
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance24
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance25
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance26.BackColor2 = System.Drawing.SystemColors.Control
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance26
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance27
        Appearance28.BackColor = System.Drawing.SystemColors.Highlight
        Appearance28.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance28
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance29
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Appearance30.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance30
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance31.BackColor = System.Drawing.SystemColors.Control
        Appearance31.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance31.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance31
        Appearance32.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance32
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance33
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance34
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(204, 41)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(166, 211)
        Me.DRANZ.TabIndex = 818
        Me.DRANZ.Visible = False
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(336, 546)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo4.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo4.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo4)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'Panel_RE
        '
        Me.Panel_RE.Controls.Add(Me.GB_KA_NR)
        Me.Panel_RE.Controls.Add(Me.GB_ALG)
        Me.Panel_RE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_RE.Location = New System.Drawing.Point(0, 0)
        Me.Panel_RE.Name = "Panel_RE"
        Me.Panel_RE.Size = New System.Drawing.Size(680, 574)
        Me.Panel_RE.TabIndex = 292
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(670, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 10
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(120, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo14.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo14)
        Me.H_NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 15)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Nummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.MIN10)
        Me.GB_ALG.Controls.Add(Me.MAX10)
        Me.GB_ALG.Controls.Add(Me.VBE10)
        Me.GB_ALG.Controls.Add(Me.VAR10)
        Me.GB_ALG.Controls.Add(Me.MIN09)
        Me.GB_ALG.Controls.Add(Me.MAX09)
        Me.GB_ALG.Controls.Add(Me.VBE09)
        Me.GB_ALG.Controls.Add(Me.VAR09)
        Me.GB_ALG.Controls.Add(Me.MIN08)
        Me.GB_ALG.Controls.Add(Me.MAX08)
        Me.GB_ALG.Controls.Add(Me.VBE08)
        Me.GB_ALG.Controls.Add(Me.VAR08)
        Me.GB_ALG.Controls.Add(Me.MIN07)
        Me.GB_ALG.Controls.Add(Me.MAX07)
        Me.GB_ALG.Controls.Add(Me.VBE07)
        Me.GB_ALG.Controls.Add(Me.VAR07)
        Me.GB_ALG.Controls.Add(Me.MIN06)
        Me.GB_ALG.Controls.Add(Me.MAX06)
        Me.GB_ALG.Controls.Add(Me.VBE06)
        Me.GB_ALG.Controls.Add(Me.VAR06)
        Me.GB_ALG.Controls.Add(Me.MIN05)
        Me.GB_ALG.Controls.Add(Me.MAX05)
        Me.GB_ALG.Controls.Add(Me.VBE05)
        Me.GB_ALG.Controls.Add(Me.VAR05)
        Me.GB_ALG.Controls.Add(Me.MIN04)
        Me.GB_ALG.Controls.Add(Me.MAX04)
        Me.GB_ALG.Controls.Add(Me.VBE04)
        Me.GB_ALG.Controls.Add(Me.VAR04)
        Me.GB_ALG.Controls.Add(Me.MIN03)
        Me.GB_ALG.Controls.Add(Me.MAX03)
        Me.GB_ALG.Controls.Add(Me.VBE03)
        Me.GB_ALG.Controls.Add(Me.VAR03)
        Me.GB_ALG.Controls.Add(Me.MIN02)
        Me.GB_ALG.Controls.Add(Me.MAX02)
        Me.GB_ALG.Controls.Add(Me.VBE02)
        Me.GB_ALG.Controls.Add(Me.VAR02)
        Me.GB_ALG.Controls.Add(Me.DD_P01)
        Me.GB_ALG.Controls.Add(Me.IBSLabel20)
        Me.GB_ALG.Controls.Add(Me.GroupBox3)
        Me.GB_ALG.Controls.Add(Me.MIN01)
        Me.GB_ALG.Controls.Add(Me.MAX01)
        Me.GB_ALG.Controls.Add(Me.VBE01)
        Me.GB_ALG.Controls.Add(Me.VAR01)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.IBSLabel18)
        Me.GB_ALG.Controls.Add(Me.IBSLabel17)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.IBSLabel15)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.GroupBox2)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.GroupBox1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.NERG)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.NFOR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.HFOR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 70)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(670, 501)
        Me.GB_ALG.TabIndex = 291
        '
        'MIN10
        '
        Me.MIN10.AutoSize = False
        Me.MIN10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN10.iBSAutoSelect = True
        Me.MIN10.iBSFNr = 0
        Me.MIN10.iBSMerkmal01 = Nothing
        Me.MIN10.iBSMerkmal02 = Nothing
        Me.MIN10.iBSPruefStatus = Nothing
        Me.MIN10.iBSSMOD_ok = False
        Me.MIN10.Location = New System.Drawing.Point(551, 415)
        Me.MIN10.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN10.Name = "MIN10"
        Me.MIN10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN10.Size = New System.Drawing.Size(110, 25)
        Me.MIN10.TabIndex = 58
        Me.MIN10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX10
        '
        Me.MAX10.AutoSize = False
        Me.MAX10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX10.iBSAutoSelect = True
        Me.MAX10.iBSFNr = 0
        Me.MAX10.iBSMerkmal01 = Nothing
        Me.MAX10.iBSMerkmal02 = Nothing
        Me.MAX10.iBSPruefStatus = Nothing
        Me.MAX10.iBSSMOD_ok = False
        Me.MAX10.Location = New System.Drawing.Point(425, 415)
        Me.MAX10.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX10.Name = "MAX10"
        Me.MAX10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX10.Size = New System.Drawing.Size(110, 25)
        Me.MAX10.TabIndex = 57
        Me.MAX10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo38.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX10, UltraToolTipInfo38)
        '
        'VBE10
        '
        Me.VBE10.AutoSize = False
        Me.VBE10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE10.iBSAutoSelect = True
        Me.VBE10.iBSFNr = 0
        Me.VBE10.iBSMerkmal01 = Nothing
        Me.VBE10.iBSMerkmal02 = Nothing
        Me.VBE10.iBSPruefStatus = Nothing
        Me.VBE10.iBSSMOD_ok = False
        Me.VBE10.Location = New System.Drawing.Point(209, 415)
        Me.VBE10.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE10.MaxLength = 20
        Me.VBE10.Name = "VBE10"
        Me.VBE10.Size = New System.Drawing.Size(200, 25)
        Me.VBE10.TabIndex = 56
        Me.VBE10.WordWrap = False
        '
        'VAR10
        '
        Me.VAR10.AutoSize = False
        Me.VAR10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR10.iBSAutoSelect = True
        Me.VAR10.iBSFNr = 0
        Me.VAR10.iBSMerkmal01 = Nothing
        Me.VAR10.iBSMerkmal02 = Nothing
        Me.VAR10.iBSPruefStatus = Nothing
        Me.VAR10.iBSSMOD_ok = False
        Me.VAR10.Location = New System.Drawing.Point(141, 415)
        Me.VAR10.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR10.MaxLength = 3
        Me.VAR10.Name = "VAR10"
        Me.VAR10.Size = New System.Drawing.Size(50, 25)
        Me.VAR10.TabIndex = 55
        UltraToolTipInfo39.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR10, UltraToolTipInfo39)
        Me.VAR10.WordWrap = False
        '
        'MIN09
        '
        Me.MIN09.AutoSize = False
        Me.MIN09.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN09.iBSAutoSelect = True
        Me.MIN09.iBSFNr = 0
        Me.MIN09.iBSMerkmal01 = Nothing
        Me.MIN09.iBSMerkmal02 = Nothing
        Me.MIN09.iBSPruefStatus = Nothing
        Me.MIN09.iBSSMOD_ok = False
        Me.MIN09.Location = New System.Drawing.Point(551, 390)
        Me.MIN09.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN09.Name = "MIN09"
        Me.MIN09.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN09.Size = New System.Drawing.Size(110, 25)
        Me.MIN09.TabIndex = 53
        Me.MIN09.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX09
        '
        Me.MAX09.AutoSize = False
        Me.MAX09.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX09.iBSAutoSelect = True
        Me.MAX09.iBSFNr = 0
        Me.MAX09.iBSMerkmal01 = Nothing
        Me.MAX09.iBSMerkmal02 = Nothing
        Me.MAX09.iBSPruefStatus = Nothing
        Me.MAX09.iBSSMOD_ok = False
        Me.MAX09.Location = New System.Drawing.Point(425, 390)
        Me.MAX09.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX09.Name = "MAX09"
        Me.MAX09.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX09.Size = New System.Drawing.Size(110, 25)
        Me.MAX09.TabIndex = 52
        Me.MAX09.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo30.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX09, UltraToolTipInfo30)
        '
        'VBE09
        '
        Me.VBE09.AutoSize = False
        Me.VBE09.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE09.iBSAutoSelect = True
        Me.VBE09.iBSFNr = 0
        Me.VBE09.iBSMerkmal01 = Nothing
        Me.VBE09.iBSMerkmal02 = Nothing
        Me.VBE09.iBSPruefStatus = Nothing
        Me.VBE09.iBSSMOD_ok = False
        Me.VBE09.Location = New System.Drawing.Point(209, 390)
        Me.VBE09.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE09.MaxLength = 20
        Me.VBE09.Name = "VBE09"
        Me.VBE09.Size = New System.Drawing.Size(200, 25)
        Me.VBE09.TabIndex = 51
        Me.VBE09.WordWrap = False
        '
        'VAR09
        '
        Me.VAR09.AutoSize = False
        Me.VAR09.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR09.iBSAutoSelect = True
        Me.VAR09.iBSFNr = 0
        Me.VAR09.iBSMerkmal01 = Nothing
        Me.VAR09.iBSMerkmal02 = Nothing
        Me.VAR09.iBSPruefStatus = Nothing
        Me.VAR09.iBSSMOD_ok = False
        Me.VAR09.Location = New System.Drawing.Point(141, 390)
        Me.VAR09.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR09.MaxLength = 3
        Me.VAR09.Name = "VAR09"
        Me.VAR09.Size = New System.Drawing.Size(50, 25)
        Me.VAR09.TabIndex = 50
        UltraToolTipInfo31.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR09, UltraToolTipInfo31)
        Me.VAR09.WordWrap = False
        '
        'MIN08
        '
        Me.MIN08.AutoSize = False
        Me.MIN08.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN08.iBSAutoSelect = True
        Me.MIN08.iBSFNr = 0
        Me.MIN08.iBSMerkmal01 = Nothing
        Me.MIN08.iBSMerkmal02 = Nothing
        Me.MIN08.iBSPruefStatus = Nothing
        Me.MIN08.iBSSMOD_ok = False
        Me.MIN08.Location = New System.Drawing.Point(551, 365)
        Me.MIN08.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN08.Name = "MIN08"
        Me.MIN08.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN08.Size = New System.Drawing.Size(110, 25)
        Me.MIN08.TabIndex = 47
        Me.MIN08.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX08
        '
        Me.MAX08.AutoSize = False
        Me.MAX08.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX08.iBSAutoSelect = True
        Me.MAX08.iBSFNr = 0
        Me.MAX08.iBSMerkmal01 = Nothing
        Me.MAX08.iBSMerkmal02 = Nothing
        Me.MAX08.iBSPruefStatus = Nothing
        Me.MAX08.iBSSMOD_ok = False
        Me.MAX08.Location = New System.Drawing.Point(425, 365)
        Me.MAX08.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX08.Name = "MAX08"
        Me.MAX08.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX08.Size = New System.Drawing.Size(110, 25)
        Me.MAX08.TabIndex = 46
        Me.MAX08.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo22.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX08, UltraToolTipInfo22)
        '
        'VBE08
        '
        Me.VBE08.AutoSize = False
        Me.VBE08.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE08.iBSAutoSelect = True
        Me.VBE08.iBSFNr = 0
        Me.VBE08.iBSMerkmal01 = Nothing
        Me.VBE08.iBSMerkmal02 = Nothing
        Me.VBE08.iBSPruefStatus = Nothing
        Me.VBE08.iBSSMOD_ok = False
        Me.VBE08.Location = New System.Drawing.Point(209, 365)
        Me.VBE08.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE08.MaxLength = 20
        Me.VBE08.Name = "VBE08"
        Me.VBE08.Size = New System.Drawing.Size(200, 25)
        Me.VBE08.TabIndex = 45
        Me.VBE08.WordWrap = False
        '
        'VAR08
        '
        Me.VAR08.AutoSize = False
        Me.VAR08.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR08.iBSAutoSelect = True
        Me.VAR08.iBSFNr = 0
        Me.VAR08.iBSMerkmal01 = Nothing
        Me.VAR08.iBSMerkmal02 = Nothing
        Me.VAR08.iBSPruefStatus = Nothing
        Me.VAR08.iBSSMOD_ok = False
        Me.VAR08.Location = New System.Drawing.Point(141, 365)
        Me.VAR08.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR08.MaxLength = 3
        Me.VAR08.Name = "VAR08"
        Me.VAR08.Size = New System.Drawing.Size(50, 25)
        Me.VAR08.TabIndex = 44
        UltraToolTipInfo23.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR08, UltraToolTipInfo23)
        Me.VAR08.WordWrap = False
        '
        'MIN07
        '
        Me.MIN07.AutoSize = False
        Me.MIN07.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN07.iBSAutoSelect = True
        Me.MIN07.iBSFNr = 0
        Me.MIN07.iBSMerkmal01 = Nothing
        Me.MIN07.iBSMerkmal02 = Nothing
        Me.MIN07.iBSPruefStatus = Nothing
        Me.MIN07.iBSSMOD_ok = False
        Me.MIN07.Location = New System.Drawing.Point(551, 340)
        Me.MIN07.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN07.Name = "MIN07"
        Me.MIN07.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN07.Size = New System.Drawing.Size(110, 25)
        Me.MIN07.TabIndex = 43
        Me.MIN07.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX07
        '
        Me.MAX07.AutoSize = False
        Me.MAX07.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX07.iBSAutoSelect = True
        Me.MAX07.iBSFNr = 0
        Me.MAX07.iBSMerkmal01 = Nothing
        Me.MAX07.iBSMerkmal02 = Nothing
        Me.MAX07.iBSPruefStatus = Nothing
        Me.MAX07.iBSSMOD_ok = False
        Me.MAX07.Location = New System.Drawing.Point(425, 340)
        Me.MAX07.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX07.Name = "MAX07"
        Me.MAX07.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX07.Size = New System.Drawing.Size(110, 25)
        Me.MAX07.TabIndex = 42
        Me.MAX07.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo46.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX07, UltraToolTipInfo46)
        '
        'VBE07
        '
        Me.VBE07.AutoSize = False
        Me.VBE07.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE07.iBSAutoSelect = True
        Me.VBE07.iBSFNr = 0
        Me.VBE07.iBSMerkmal01 = Nothing
        Me.VBE07.iBSMerkmal02 = Nothing
        Me.VBE07.iBSPruefStatus = Nothing
        Me.VBE07.iBSSMOD_ok = False
        Me.VBE07.Location = New System.Drawing.Point(209, 340)
        Me.VBE07.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE07.MaxLength = 20
        Me.VBE07.Name = "VBE07"
        Me.VBE07.Size = New System.Drawing.Size(200, 25)
        Me.VBE07.TabIndex = 41
        Me.VBE07.WordWrap = False
        '
        'VAR07
        '
        Me.VAR07.AutoSize = False
        Me.VAR07.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR07.iBSAutoSelect = True
        Me.VAR07.iBSFNr = 0
        Me.VAR07.iBSMerkmal01 = Nothing
        Me.VAR07.iBSMerkmal02 = Nothing
        Me.VAR07.iBSPruefStatus = Nothing
        Me.VAR07.iBSSMOD_ok = False
        Me.VAR07.Location = New System.Drawing.Point(141, 340)
        Me.VAR07.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR07.MaxLength = 3
        Me.VAR07.Name = "VAR07"
        Me.VAR07.Size = New System.Drawing.Size(50, 25)
        Me.VAR07.TabIndex = 40
        UltraToolTipInfo47.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR07, UltraToolTipInfo47)
        Me.VAR07.WordWrap = False
        '
        'MIN06
        '
        Me.MIN06.AutoSize = False
        Me.MIN06.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN06.iBSAutoSelect = True
        Me.MIN06.iBSFNr = 0
        Me.MIN06.iBSMerkmal01 = Nothing
        Me.MIN06.iBSMerkmal02 = Nothing
        Me.MIN06.iBSPruefStatus = Nothing
        Me.MIN06.iBSSMOD_ok = False
        Me.MIN06.Location = New System.Drawing.Point(551, 315)
        Me.MIN06.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN06.Name = "MIN06"
        Me.MIN06.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN06.Size = New System.Drawing.Size(110, 25)
        Me.MIN06.TabIndex = 38
        Me.MIN06.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX06
        '
        Me.MAX06.AutoSize = False
        Me.MAX06.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX06.iBSAutoSelect = True
        Me.MAX06.iBSFNr = 0
        Me.MAX06.iBSMerkmal01 = Nothing
        Me.MAX06.iBSMerkmal02 = Nothing
        Me.MAX06.iBSPruefStatus = Nothing
        Me.MAX06.iBSSMOD_ok = False
        Me.MAX06.Location = New System.Drawing.Point(425, 315)
        Me.MAX06.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX06.Name = "MAX06"
        Me.MAX06.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX06.Size = New System.Drawing.Size(110, 25)
        Me.MAX06.TabIndex = 37
        Me.MAX06.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo54.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX06, UltraToolTipInfo54)
        '
        'VBE06
        '
        Me.VBE06.AutoSize = False
        Me.VBE06.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE06.iBSAutoSelect = True
        Me.VBE06.iBSFNr = 0
        Me.VBE06.iBSMerkmal01 = Nothing
        Me.VBE06.iBSMerkmal02 = Nothing
        Me.VBE06.iBSPruefStatus = Nothing
        Me.VBE06.iBSSMOD_ok = False
        Me.VBE06.Location = New System.Drawing.Point(209, 315)
        Me.VBE06.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE06.MaxLength = 20
        Me.VBE06.Name = "VBE06"
        Me.VBE06.Size = New System.Drawing.Size(200, 25)
        Me.VBE06.TabIndex = 36
        Me.VBE06.WordWrap = False
        '
        'VAR06
        '
        Me.VAR06.AutoSize = False
        Me.VAR06.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR06.iBSAutoSelect = True
        Me.VAR06.iBSFNr = 0
        Me.VAR06.iBSMerkmal01 = Nothing
        Me.VAR06.iBSMerkmal02 = Nothing
        Me.VAR06.iBSPruefStatus = Nothing
        Me.VAR06.iBSSMOD_ok = False
        Me.VAR06.Location = New System.Drawing.Point(141, 315)
        Me.VAR06.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR06.MaxLength = 3
        Me.VAR06.Name = "VAR06"
        Me.VAR06.Size = New System.Drawing.Size(50, 25)
        Me.VAR06.TabIndex = 35
        UltraToolTipInfo55.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR06, UltraToolTipInfo55)
        Me.VAR06.WordWrap = False
        '
        'MIN05
        '
        Me.MIN05.AutoSize = False
        Me.MIN05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN05.iBSAutoSelect = True
        Me.MIN05.iBSFNr = 0
        Me.MIN05.iBSMerkmal01 = Nothing
        Me.MIN05.iBSMerkmal02 = Nothing
        Me.MIN05.iBSPruefStatus = Nothing
        Me.MIN05.iBSSMOD_ok = False
        Me.MIN05.Location = New System.Drawing.Point(551, 290)
        Me.MIN05.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN05.Name = "MIN05"
        Me.MIN05.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN05.Size = New System.Drawing.Size(110, 25)
        Me.MIN05.TabIndex = 33
        Me.MIN05.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX05
        '
        Me.MAX05.AutoSize = False
        Me.MAX05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX05.iBSAutoSelect = True
        Me.MAX05.iBSFNr = 0
        Me.MAX05.iBSMerkmal01 = Nothing
        Me.MAX05.iBSMerkmal02 = Nothing
        Me.MAX05.iBSPruefStatus = Nothing
        Me.MAX05.iBSSMOD_ok = False
        Me.MAX05.Location = New System.Drawing.Point(425, 290)
        Me.MAX05.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX05.Name = "MAX05"
        Me.MAX05.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX05.Size = New System.Drawing.Size(110, 25)
        Me.MAX05.TabIndex = 32
        Me.MAX05.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo62.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX05, UltraToolTipInfo62)
        '
        'VBE05
        '
        Me.VBE05.AutoSize = False
        Me.VBE05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE05.iBSAutoSelect = True
        Me.VBE05.iBSFNr = 0
        Me.VBE05.iBSMerkmal01 = Nothing
        Me.VBE05.iBSMerkmal02 = Nothing
        Me.VBE05.iBSPruefStatus = Nothing
        Me.VBE05.iBSSMOD_ok = False
        Me.VBE05.Location = New System.Drawing.Point(209, 290)
        Me.VBE05.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE05.MaxLength = 20
        Me.VBE05.Name = "VBE05"
        Me.VBE05.Size = New System.Drawing.Size(200, 25)
        Me.VBE05.TabIndex = 31
        Me.VBE05.WordWrap = False
        '
        'VAR05
        '
        Me.VAR05.AutoSize = False
        Me.VAR05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR05.iBSAutoSelect = True
        Me.VAR05.iBSFNr = 0
        Me.VAR05.iBSMerkmal01 = Nothing
        Me.VAR05.iBSMerkmal02 = Nothing
        Me.VAR05.iBSPruefStatus = Nothing
        Me.VAR05.iBSSMOD_ok = False
        Me.VAR05.Location = New System.Drawing.Point(141, 290)
        Me.VAR05.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR05.MaxLength = 3
        Me.VAR05.Name = "VAR05"
        Me.VAR05.Size = New System.Drawing.Size(50, 25)
        Me.VAR05.TabIndex = 30
        UltraToolTipInfo63.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR05, UltraToolTipInfo63)
        Me.VAR05.WordWrap = False
        '
        'MIN04
        '
        Me.MIN04.AutoSize = False
        Me.MIN04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN04.iBSAutoSelect = True
        Me.MIN04.iBSFNr = 0
        Me.MIN04.iBSMerkmal01 = Nothing
        Me.MIN04.iBSMerkmal02 = Nothing
        Me.MIN04.iBSPruefStatus = Nothing
        Me.MIN04.iBSSMOD_ok = False
        Me.MIN04.Location = New System.Drawing.Point(551, 265)
        Me.MIN04.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN04.Name = "MIN04"
        Me.MIN04.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN04.Size = New System.Drawing.Size(110, 25)
        Me.MIN04.TabIndex = 28
        Me.MIN04.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX04
        '
        Me.MAX04.AutoSize = False
        Me.MAX04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX04.iBSAutoSelect = True
        Me.MAX04.iBSFNr = 0
        Me.MAX04.iBSMerkmal01 = Nothing
        Me.MAX04.iBSMerkmal02 = Nothing
        Me.MAX04.iBSPruefStatus = Nothing
        Me.MAX04.iBSSMOD_ok = False
        Me.MAX04.Location = New System.Drawing.Point(425, 265)
        Me.MAX04.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX04.Name = "MAX04"
        Me.MAX04.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX04.Size = New System.Drawing.Size(110, 25)
        Me.MAX04.TabIndex = 27
        Me.MAX04.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo70.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX04, UltraToolTipInfo70)
        '
        'VBE04
        '
        Me.VBE04.AutoSize = False
        Me.VBE04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE04.iBSAutoSelect = True
        Me.VBE04.iBSFNr = 0
        Me.VBE04.iBSMerkmal01 = Nothing
        Me.VBE04.iBSMerkmal02 = Nothing
        Me.VBE04.iBSPruefStatus = Nothing
        Me.VBE04.iBSSMOD_ok = False
        Me.VBE04.Location = New System.Drawing.Point(209, 265)
        Me.VBE04.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE04.MaxLength = 20
        Me.VBE04.Name = "VBE04"
        Me.VBE04.Size = New System.Drawing.Size(200, 25)
        Me.VBE04.TabIndex = 26
        Me.VBE04.WordWrap = False
        '
        'VAR04
        '
        Me.VAR04.AutoSize = False
        Me.VAR04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR04.iBSAutoSelect = True
        Me.VAR04.iBSFNr = 0
        Me.VAR04.iBSMerkmal01 = Nothing
        Me.VAR04.iBSMerkmal02 = Nothing
        Me.VAR04.iBSPruefStatus = Nothing
        Me.VAR04.iBSSMOD_ok = False
        Me.VAR04.Location = New System.Drawing.Point(141, 265)
        Me.VAR04.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR04.MaxLength = 3
        Me.VAR04.Name = "VAR04"
        Me.VAR04.Size = New System.Drawing.Size(50, 25)
        Me.VAR04.TabIndex = 25
        UltraToolTipInfo71.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR04, UltraToolTipInfo71)
        Me.VAR04.WordWrap = False
        '
        'MIN03
        '
        Me.MIN03.AutoSize = False
        Me.MIN03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN03.iBSAutoSelect = True
        Me.MIN03.iBSFNr = 0
        Me.MIN03.iBSMerkmal01 = Nothing
        Me.MIN03.iBSMerkmal02 = Nothing
        Me.MIN03.iBSPruefStatus = Nothing
        Me.MIN03.iBSSMOD_ok = False
        Me.MIN03.Location = New System.Drawing.Point(551, 240)
        Me.MIN03.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN03.Name = "MIN03"
        Me.MIN03.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN03.Size = New System.Drawing.Size(110, 25)
        Me.MIN03.TabIndex = 23
        Me.MIN03.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX03
        '
        Me.MAX03.AutoSize = False
        Me.MAX03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX03.iBSAutoSelect = True
        Me.MAX03.iBSFNr = 0
        Me.MAX03.iBSMerkmal01 = Nothing
        Me.MAX03.iBSMerkmal02 = Nothing
        Me.MAX03.iBSPruefStatus = Nothing
        Me.MAX03.iBSSMOD_ok = False
        Me.MAX03.Location = New System.Drawing.Point(425, 240)
        Me.MAX03.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX03.Name = "MAX03"
        Me.MAX03.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX03.Size = New System.Drawing.Size(110, 25)
        Me.MAX03.TabIndex = 22
        Me.MAX03.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo78.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX03, UltraToolTipInfo78)
        '
        'VBE03
        '
        Me.VBE03.AutoSize = False
        Me.VBE03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE03.iBSAutoSelect = True
        Me.VBE03.iBSFNr = 0
        Me.VBE03.iBSMerkmal01 = Nothing
        Me.VBE03.iBSMerkmal02 = Nothing
        Me.VBE03.iBSPruefStatus = Nothing
        Me.VBE03.iBSSMOD_ok = False
        Me.VBE03.Location = New System.Drawing.Point(209, 240)
        Me.VBE03.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE03.MaxLength = 20
        Me.VBE03.Name = "VBE03"
        Me.VBE03.Size = New System.Drawing.Size(200, 25)
        Me.VBE03.TabIndex = 21
        Me.VBE03.WordWrap = False
        '
        'VAR03
        '
        Me.VAR03.AutoSize = False
        Me.VAR03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR03.iBSAutoSelect = True
        Me.VAR03.iBSFNr = 0
        Me.VAR03.iBSMerkmal01 = Nothing
        Me.VAR03.iBSMerkmal02 = Nothing
        Me.VAR03.iBSPruefStatus = Nothing
        Me.VAR03.iBSSMOD_ok = False
        Me.VAR03.Location = New System.Drawing.Point(141, 240)
        Me.VAR03.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR03.MaxLength = 3
        Me.VAR03.Name = "VAR03"
        Me.VAR03.Size = New System.Drawing.Size(50, 25)
        Me.VAR03.TabIndex = 20
        UltraToolTipInfo79.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR03, UltraToolTipInfo79)
        Me.VAR03.WordWrap = False
        '
        'MIN02
        '
        Me.MIN02.AutoSize = False
        Me.MIN02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN02.iBSAutoSelect = True
        Me.MIN02.iBSFNr = 0
        Me.MIN02.iBSMerkmal01 = Nothing
        Me.MIN02.iBSMerkmal02 = Nothing
        Me.MIN02.iBSPruefStatus = Nothing
        Me.MIN02.iBSSMOD_ok = False
        Me.MIN02.Location = New System.Drawing.Point(551, 215)
        Me.MIN02.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN02.Name = "MIN02"
        Me.MIN02.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN02.Size = New System.Drawing.Size(110, 25)
        Me.MIN02.TabIndex = 18
        Me.MIN02.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX02
        '
        Me.MAX02.AutoSize = False
        Me.MAX02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX02.iBSAutoSelect = True
        Me.MAX02.iBSFNr = 0
        Me.MAX02.iBSMerkmal01 = Nothing
        Me.MAX02.iBSMerkmal02 = Nothing
        Me.MAX02.iBSPruefStatus = Nothing
        Me.MAX02.iBSSMOD_ok = False
        Me.MAX02.Location = New System.Drawing.Point(425, 215)
        Me.MAX02.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX02.Name = "MAX02"
        Me.MAX02.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX02.Size = New System.Drawing.Size(110, 25)
        Me.MAX02.TabIndex = 17
        Me.MAX02.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo86.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX02, UltraToolTipInfo86)
        '
        'VBE02
        '
        Me.VBE02.AutoSize = False
        Me.VBE02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE02.iBSAutoSelect = True
        Me.VBE02.iBSFNr = 0
        Me.VBE02.iBSMerkmal01 = Nothing
        Me.VBE02.iBSMerkmal02 = Nothing
        Me.VBE02.iBSPruefStatus = Nothing
        Me.VBE02.iBSSMOD_ok = False
        Me.VBE02.Location = New System.Drawing.Point(209, 215)
        Me.VBE02.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE02.MaxLength = 20
        Me.VBE02.Name = "VBE02"
        Me.VBE02.Size = New System.Drawing.Size(200, 25)
        Me.VBE02.TabIndex = 16
        Me.VBE02.WordWrap = False
        '
        'VAR02
        '
        Me.VAR02.AutoSize = False
        Me.VAR02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR02.iBSAutoSelect = True
        Me.VAR02.iBSFNr = 0
        Me.VAR02.iBSMerkmal01 = Nothing
        Me.VAR02.iBSMerkmal02 = Nothing
        Me.VAR02.iBSPruefStatus = Nothing
        Me.VAR02.iBSSMOD_ok = False
        Me.VAR02.Location = New System.Drawing.Point(141, 215)
        Me.VAR02.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR02.MaxLength = 3
        Me.VAR02.Name = "VAR02"
        Me.VAR02.Size = New System.Drawing.Size(50, 25)
        Me.VAR02.TabIndex = 15
        UltraToolTipInfo87.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR02, UltraToolTipInfo87)
        Me.VAR02.WordWrap = False
        '
        'DD_P01
        '
        Me.DD_P01.AutoSize = False
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_P01.DisplayLayout.Appearance = Appearance14
        Me.DD_P01.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_P01.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_P01.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_P01.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.DD_P01.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_P01.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.DD_P01.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_P01.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_P01.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_P01.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.DD_P01.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_P01.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.DD_P01.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_P01.DisplayLayout.Override.CellAppearance = Appearance21
        Me.DD_P01.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_P01.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_P01.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance35.TextHAlignAsString = "Left"
        Me.DD_P01.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.DD_P01.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_P01.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.DD_P01.DisplayLayout.Override.RowAppearance = Appearance36
        Me.DD_P01.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_P01.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.DD_P01.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_P01.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_P01.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_P01.iBSMerkmal01 = Nothing
        Me.DD_P01.iBSMerkmal02 = Nothing
        Me.DD_P01.Location = New System.Drawing.Point(141, 463)
        Me.DD_P01.Name = "DD_P01"
        Me.DD_P01.Size = New System.Drawing.Size(520, 21)
        Me.DD_P01.TabIndex = 323
        UltraToolTipInfo95.ToolTipText = "Sonderbehandlung einzelner Formeln"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_P01, UltraToolTipInfo95)
        '
        'IBSLabel20
        '
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(7, 459)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel20.TabIndex = 322
        Me.IBSLabel20.Text = "Sondersteuerung"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(8, 445)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(650, 2)
        Me.GroupBox3.TabIndex = 321
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'MIN01
        '
        Me.MIN01.AutoSize = False
        Me.MIN01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MIN01.iBSAutoSelect = True
        Me.MIN01.iBSFNr = 0
        Me.MIN01.iBSMerkmal01 = Nothing
        Me.MIN01.iBSMerkmal02 = Nothing
        Me.MIN01.iBSPruefStatus = Nothing
        Me.MIN01.iBSSMOD_ok = False
        Me.MIN01.Location = New System.Drawing.Point(551, 190)
        Me.MIN01.MaskInput = "-nn,nnn,nnn.nn"
        Me.MIN01.Name = "MIN01"
        Me.MIN01.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MIN01.Size = New System.Drawing.Size(110, 25)
        Me.MIN01.TabIndex = 13
        Me.MIN01.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'MAX01
        '
        Me.MAX01.AutoSize = False
        Me.MAX01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAX01.iBSAutoSelect = True
        Me.MAX01.iBSFNr = 0
        Me.MAX01.iBSMerkmal01 = Nothing
        Me.MAX01.iBSMerkmal02 = Nothing
        Me.MAX01.iBSPruefStatus = Nothing
        Me.MAX01.iBSSMOD_ok = False
        Me.MAX01.Location = New System.Drawing.Point(425, 190)
        Me.MAX01.MaskInput = "-nn,nnn,nnn.nn"
        Me.MAX01.Name = "MAX01"
        Me.MAX01.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MAX01.Size = New System.Drawing.Size(110, 25)
        Me.MAX01.TabIndex = 12
        Me.MAX01.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo93.ToolTipText = "Maximalwert dieser Variablen. Bei Masskettenverarbeitung: Wert der Variablen."
        Me.UTOOLTIP.SetUltraToolTip(Me.MAX01, UltraToolTipInfo93)
        '
        'VBE01
        '
        Me.VBE01.AutoSize = False
        Me.VBE01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VBE01.iBSAutoSelect = True
        Me.VBE01.iBSFNr = 0
        Me.VBE01.iBSMerkmal01 = Nothing
        Me.VBE01.iBSMerkmal02 = Nothing
        Me.VBE01.iBSPruefStatus = Nothing
        Me.VBE01.iBSSMOD_ok = False
        Me.VBE01.Location = New System.Drawing.Point(209, 190)
        Me.VBE01.Margin = New System.Windows.Forms.Padding(4)
        Me.VBE01.MaxLength = 20
        Me.VBE01.Name = "VBE01"
        Me.VBE01.Size = New System.Drawing.Size(200, 25)
        Me.VBE01.TabIndex = 11
        Me.VBE01.WordWrap = False
        '
        'VAR01
        '
        Me.VAR01.AutoSize = False
        Me.VAR01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VAR01.iBSAutoSelect = True
        Me.VAR01.iBSFNr = 0
        Me.VAR01.iBSMerkmal01 = Nothing
        Me.VAR01.iBSMerkmal02 = Nothing
        Me.VAR01.iBSPruefStatus = Nothing
        Me.VAR01.iBSSMOD_ok = False
        Me.VAR01.Location = New System.Drawing.Point(141, 190)
        Me.VAR01.Margin = New System.Windows.Forms.Padding(4)
        Me.VAR01.MaxLength = 3
        Me.VAR01.Name = "VAR01"
        Me.VAR01.Size = New System.Drawing.Size(50, 25)
        Me.VAR01.TabIndex = 10
        UltraToolTipInfo94.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.VAR01, UltraToolTipInfo94)
        Me.VAR01.WordWrap = False
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(7, 415)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel19.TabIndex = 316
        Me.IBSLabel19.Text = "Variable 10"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel18
        '
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(7, 390)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel18.TabIndex = 315
        Me.IBSLabel18.Text = "Variable 09"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(7, 365)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel17.TabIndex = 314
        Me.IBSLabel17.Text = "Variable 08"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(7, 340)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel16.TabIndex = 313
        Me.IBSLabel16.Text = "Variable 07"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(7, 315)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel15.TabIndex = 312
        Me.IBSLabel15.Text = "Variable 06"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(7, 290)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel14.TabIndex = 311
        Me.IBSLabel14.Text = "Variable 05"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(7, 265)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel13.TabIndex = 310
        Me.IBSLabel13.Text = "Variable 04"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(7, 240)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel12.TabIndex = 309
        Me.IBSLabel12.Text = "Variable 03"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(7, 215)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel11.TabIndex = 308
        Me.IBSLabel11.Text = "Variable 02"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(144, 182)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(514, 2)
        Me.GroupBox2.TabIndex = 307
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(551, 154)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel10.TabIndex = 306
        Me.IBSLabel10.Text = "Minimum"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(425, 154)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel9.TabIndex = 305
        Me.IBSLabel9.Text = "Maximum"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(209, 154)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(200, 25)
        Me.IBSLabel8.TabIndex = 304
        Me.IBSLabel8.Text = "Bezeichnung"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(141, 154)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(50, 25)
        Me.IBSLabel7.TabIndex = 303
        Me.IBSLabel7.Text = "Name"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(7, 190)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel6.TabIndex = 302
        Me.IBSLabel6.Text = "Variable 01"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 150)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(650, 2)
        Me.GroupBox1.TabIndex = 301
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(567, 107)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(36, 25)
        Me.IBSLabel5.TabIndex = 300
        Me.IBSLabel5.Text = "="
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NERG
        '
        Me.NERG.AutoSize = False
        Me.NERG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NERG.iBSAutoSelect = True
        Me.NERG.iBSFNr = 0
        Me.NERG.iBSMerkmal01 = Nothing
        Me.NERG.iBSMerkmal02 = Nothing
        Me.NERG.iBSPruefStatus = Nothing
        Me.NERG.iBSSMOD_ok = False
        Me.NERG.Location = New System.Drawing.Point(611, 107)
        Me.NERG.Margin = New System.Windows.Forms.Padding(4)
        Me.NERG.MaxLength = 3
        Me.NERG.Name = "NERG"
        Me.NERG.Size = New System.Drawing.Size(50, 25)
        Me.NERG.TabIndex = 4
        UltraToolTipInfo92.ToolTipText = "Ergebnisvariable der Nebenformel, wird dann in der Hauptformel eingesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NERG, UltraToolTipInfo92)
        Me.NERG.WordWrap = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 107)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel4.TabIndex = 298
        Me.IBSLabel4.Text = "Nebenformel"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NFOR
        '
        Me.NFOR.AutoSize = False
        Me.NFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NFOR.iBSAutoSelect = True
        Me.NFOR.iBSFNr = 0
        Me.NFOR.iBSMerkmal01 = Nothing
        Me.NFOR.iBSMerkmal02 = Nothing
        Me.NFOR.iBSPruefStatus = Nothing
        Me.NFOR.iBSSMOD_ok = False
        Me.NFOR.Location = New System.Drawing.Point(141, 107)
        Me.NFOR.Margin = New System.Windows.Forms.Padding(4)
        Me.NFOR.MaxLength = 80
        Me.NFOR.Name = "NFOR"
        Me.NFOR.Size = New System.Drawing.Size(423, 25)
        Me.NFOR.TabIndex = 3
        Me.NFOR.WordWrap = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(8, 60)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel3.TabIndex = 296
        Me.IBSLabel3.Text = "Hauptformel"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HFOR
        '
        Me.HFOR.AutoSize = False
        Me.HFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HFOR.iBSAutoSelect = True
        Me.HFOR.iBSFNr = 0
        Me.HFOR.iBSMerkmal01 = Nothing
        Me.HFOR.iBSMerkmal02 = Nothing
        Me.HFOR.iBSPruefStatus = Nothing
        Me.HFOR.iBSSMOD_ok = False
        Me.HFOR.Location = New System.Drawing.Point(140, 60)
        Me.HFOR.Margin = New System.Windows.Forms.Padding(4)
        Me.HFOR.MaxLength = 80
        Me.HFOR.Name = "HFOR"
        Me.HFOR.Size = New System.Drawing.Size(523, 25)
        Me.HFOR.TabIndex = 2
        Me.HFOR.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 13)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZ
        '
        Me.BEZ.AutoSize = False
        Me.BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BEZ.iBSAutoSelect = True
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(141, 13)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(523, 25)
        Me.BEZ.TabIndex = 1
        Me.BEZ.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(288, 646)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 73
        Me.F5.Text = "F5 (˄): -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(421, 646)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 72
        Me.F6.Text = "F6 (˅): +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(953, 646)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 76
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(3, 646)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(100, 25)
        Me.B_FONT.TabIndex = 333
        Me.B_FONT.TabStop = False
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo3.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo3.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo3)
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(155, 646)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(133, 25)
        Me.F1.TabIndex = 64
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo6.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo6)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 643)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(40, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(820, 646)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 75
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo9.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo9.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo9)
        '
        'KASFO080
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1092, 710)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.B_FONT)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KASFO080"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASFO080 - Formelbausteine"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.B_FONT, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.Panel_LI.ResumeLayout(False)
        CType(Me.FOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RE.ResumeLayout(False)
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.MIN10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_P01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MIN01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAX01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VBE01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VAR01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NERG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NFOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub



End Class
