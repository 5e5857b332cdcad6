<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIZAHLUNGSBED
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FIZAHLUNGSBED))
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TELLERIOLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteZUTEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneTAG_MONAT2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneTAG_MONAT3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.TELLERIOLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneTAG_MONAT1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.TELLERIOLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TELLERIOLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.unePROZ2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.unePROZ3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.unePROZ1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneTAGE2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneTAGE3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneTAGE1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ucboFAELLIG2 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ucboFAELLIG3 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ucboFAELLIG1 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.TELLERIOLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TELLERIOLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneZB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpZB = New System.Windows.Forms.GroupBox()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.panHauptBereich = New System.Windows.Forms.Panel()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteZUTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAG_MONAT2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAG_MONAT3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAG_MONAT1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePROZ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePROZ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePROZ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAGE2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAGE3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTAGE1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFAELLIG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFAELLIG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFAELLIG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneZB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.grpZB.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.panHauptBereich.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Location = New System.Drawing.Point(3, 532)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(80, 24)
        Me.btnNeu.TabIndex = 3
        Me.btnNeu.Text = "Neu"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TELLERIOLabel5)
        Me.GroupBox1.Controls.Add(Me.uteZUTEXT)
        Me.GroupBox1.Controls.Add(Me.uneTAG_MONAT2)
        Me.GroupBox1.Controls.Add(Me.uneTAG_MONAT3)
        Me.GroupBox1.Controls.Add(Me.TELLERIOLabel3)
        Me.GroupBox1.Controls.Add(Me.uneTAG_MONAT1)
        Me.GroupBox1.Controls.Add(Me.TELLERIOLabel2)
        Me.GroupBox1.Controls.Add(Me.TELLERIOLabel1)
        Me.GroupBox1.Controls.Add(Me.unePROZ2)
        Me.GroupBox1.Controls.Add(Me.unePROZ3)
        Me.GroupBox1.Controls.Add(Me.unePROZ1)
        Me.GroupBox1.Controls.Add(Me.uneTAGE2)
        Me.GroupBox1.Controls.Add(Me.uneTAGE3)
        Me.GroupBox1.Controls.Add(Me.uneTAGE1)
        Me.GroupBox1.Controls.Add(Me.ucboFAELLIG2)
        Me.GroupBox1.Controls.Add(Me.ucboFAELLIG3)
        Me.GroupBox1.Controls.Add(Me.ucboFAELLIG1)
        Me.GroupBox1.Controls.Add(Me.TELLERIOLabel13)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 59)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 241)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'TELLERIOLabel5
        '
        Me.TELLERIOLabel5.AutoSize = True
        Me.TELLERIOLabel5.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel5.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel5.Location = New System.Drawing.Point(37, 147)
        Me.TELLERIOLabel5.Name = "TELLERIOLabel5"
        Me.TELLERIOLabel5.Size = New System.Drawing.Size(56, 13)
        Me.TELLERIOLabel5.TabIndex = 82
        Me.TELLERIOLabel5.Text = "Zusatztext"
        '
        'uteZUTEXT
        '
        Me.uteZUTEXT.iBSAutoSelect = True
        Me.uteZUTEXT.iBSFNr = 0
        Me.uteZUTEXT.iBSMerkmal01 = Nothing
        Me.uteZUTEXT.iBSMerkmal02 = Nothing
        Me.uteZUTEXT.iBSPruefStatus = Nothing
        Me.uteZUTEXT.iBSSMOD_ok = False
        Me.uteZUTEXT.Location = New System.Drawing.Point(223, 147)
        Me.uteZUTEXT.MaxLength = 200
        Me.uteZUTEXT.Multiline = True
        Me.uteZUTEXT.Name = "uteZUTEXT"
        Me.uteZUTEXT.ShowOverflowIndicator = True
        Me.uteZUTEXT.Size = New System.Drawing.Size(341, 74)
        Me.uteZUTEXT.TabIndex = 12
        '
        'uneTAG_MONAT2
        '
        Me.uneTAG_MONAT2.FormatString = "0"
        Me.uneTAG_MONAT2.iBSAutoSelect = True
        Me.uneTAG_MONAT2.iBSFNr = 0
        Me.uneTAG_MONAT2.iBSMerkmal01 = Nothing
        Me.uneTAG_MONAT2.iBSMerkmal02 = Nothing
        Me.uneTAG_MONAT2.iBSPruefStatus = Nothing
        Me.uneTAG_MONAT2.iBSSMOD_ok = False
        Me.uneTAG_MONAT2.Location = New System.Drawing.Point(519, 81)
        Me.uneTAG_MONAT2.MaskInput = "nn"
        Me.uneTAG_MONAT2.MaxValue = 31
        Me.uneTAG_MONAT2.MinValue = 0
        Me.uneTAG_MONAT2.Name = "uneTAG_MONAT2"
        Me.uneTAG_MONAT2.Nullable = True
        Me.uneTAG_MONAT2.Size = New System.Drawing.Size(45, 21)
        Me.uneTAG_MONAT2.TabIndex = 7
        '
        'uneTAG_MONAT3
        '
        Me.uneTAG_MONAT3.FormatString = "0"
        Me.uneTAG_MONAT3.iBSAutoSelect = True
        Me.uneTAG_MONAT3.iBSFNr = 0
        Me.uneTAG_MONAT3.iBSMerkmal01 = Nothing
        Me.uneTAG_MONAT3.iBSMerkmal02 = Nothing
        Me.uneTAG_MONAT3.iBSPruefStatus = Nothing
        Me.uneTAG_MONAT3.iBSSMOD_ok = False
        Me.uneTAG_MONAT3.Location = New System.Drawing.Point(519, 109)
        Me.uneTAG_MONAT3.MaskInput = "nn"
        Me.uneTAG_MONAT3.MaxValue = 31
        Me.uneTAG_MONAT3.MinValue = 0
        Me.uneTAG_MONAT3.Name = "uneTAG_MONAT3"
        Me.uneTAG_MONAT3.Nullable = True
        Me.uneTAG_MONAT3.Size = New System.Drawing.Size(45, 21)
        Me.uneTAG_MONAT3.TabIndex = 11
        '
        'TELLERIOLabel3
        '
        Me.TELLERIOLabel3.AutoSize = True
        Me.TELLERIOLabel3.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel3.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel3.Location = New System.Drawing.Point(502, 25)
        Me.TELLERIOLabel3.Name = "TELLERIOLabel3"
        Me.TELLERIOLabel3.Size = New System.Drawing.Size(84, 13)
        Me.TELLERIOLabel3.TabIndex = 78
        Me.TELLERIOLabel3.Text = "Tag des Monats"
        '
        'uneTAG_MONAT1
        '
        Me.uneTAG_MONAT1.FormatString = "0"
        Me.uneTAG_MONAT1.iBSAutoSelect = True
        Me.uneTAG_MONAT1.iBSFNr = 0
        Me.uneTAG_MONAT1.iBSMerkmal01 = Nothing
        Me.uneTAG_MONAT1.iBSMerkmal02 = Nothing
        Me.uneTAG_MONAT1.iBSPruefStatus = Nothing
        Me.uneTAG_MONAT1.iBSSMOD_ok = False
        Me.uneTAG_MONAT1.Location = New System.Drawing.Point(519, 53)
        Me.uneTAG_MONAT1.MaskInput = "nn"
        Me.uneTAG_MONAT1.MaxValue = 31
        Me.uneTAG_MONAT1.MinValue = 0
        Me.uneTAG_MONAT1.Name = "uneTAG_MONAT1"
        Me.uneTAG_MONAT1.Nullable = True
        Me.uneTAG_MONAT1.Size = New System.Drawing.Size(45, 21)
        Me.uneTAG_MONAT1.TabIndex = 3
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel2.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(146, 25)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(43, 13)
        Me.TELLERIOLabel2.TabIndex = 76
        Me.TELLERIOLabel2.Text = "Prozent"
        Me.TELLERIOLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel1.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(37, 25)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(32, 13)
        Me.TELLERIOLabel1.TabIndex = 75
        Me.TELLERIOLabel1.Text = "Tage"
        '
        'unePROZ2
        '
        Me.unePROZ2.FormatString = "N2"
        Me.unePROZ2.iBSAutoSelect = True
        Me.unePROZ2.iBSFNr = 0
        Me.unePROZ2.iBSMerkmal01 = Nothing
        Me.unePROZ2.iBSMerkmal02 = Nothing
        Me.unePROZ2.iBSPruefStatus = Nothing
        Me.unePROZ2.iBSSMOD_ok = False
        Me.unePROZ2.Location = New System.Drawing.Point(115, 81)
        Me.unePROZ2.MaskInput = "nn.nn"
        Me.unePROZ2.MaxValue = 99.99R
        Me.unePROZ2.MinValue = 0
        Me.unePROZ2.Name = "unePROZ2"
        Me.unePROZ2.Nullable = True
        Me.unePROZ2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.unePROZ2.Size = New System.Drawing.Size(74, 21)
        Me.unePROZ2.TabIndex = 5
        Me.unePROZ2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'unePROZ3
        '
        Me.unePROZ3.FormatString = "N2"
        Me.unePROZ3.iBSAutoSelect = True
        Me.unePROZ3.iBSFNr = 0
        Me.unePROZ3.iBSMerkmal01 = Nothing
        Me.unePROZ3.iBSMerkmal02 = Nothing
        Me.unePROZ3.iBSPruefStatus = Nothing
        Me.unePROZ3.iBSSMOD_ok = False
        Me.unePROZ3.Location = New System.Drawing.Point(115, 109)
        Me.unePROZ3.MaskInput = "nn.nn"
        Me.unePROZ3.MaxValue = 99.99R
        Me.unePROZ3.MinValue = 0
        Me.unePROZ3.Name = "unePROZ3"
        Me.unePROZ3.Nullable = True
        Me.unePROZ3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.unePROZ3.Size = New System.Drawing.Size(74, 21)
        Me.unePROZ3.TabIndex = 9
        Me.unePROZ3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'unePROZ1
        '
        Me.unePROZ1.FormatString = "N2"
        Me.unePROZ1.iBSAutoSelect = True
        Me.unePROZ1.iBSFNr = 0
        Me.unePROZ1.iBSMerkmal01 = Nothing
        Me.unePROZ1.iBSMerkmal02 = Nothing
        Me.unePROZ1.iBSPruefStatus = Nothing
        Me.unePROZ1.iBSSMOD_ok = False
        Me.unePROZ1.Location = New System.Drawing.Point(115, 53)
        Me.unePROZ1.MaskInput = "nn.nn"
        Me.unePROZ1.MaxValue = 99.99R
        Me.unePROZ1.MinValue = 0
        Me.unePROZ1.Name = "unePROZ1"
        Me.unePROZ1.Nullable = True
        Me.unePROZ1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.unePROZ1.Size = New System.Drawing.Size(74, 21)
        Me.unePROZ1.TabIndex = 1
        Me.unePROZ1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneTAGE2
        '
        Me.uneTAGE2.FormatString = "0"
        Me.uneTAGE2.iBSAutoSelect = True
        Me.uneTAGE2.iBSFNr = 0
        Me.uneTAGE2.iBSMerkmal01 = Nothing
        Me.uneTAGE2.iBSMerkmal02 = Nothing
        Me.uneTAGE2.iBSPruefStatus = Nothing
        Me.uneTAGE2.iBSSMOD_ok = False
        Me.uneTAGE2.Location = New System.Drawing.Point(40, 81)
        Me.uneTAGE2.MaskInput = "nnn"
        Me.uneTAGE2.MaxValue = 999
        Me.uneTAGE2.MinValue = 0
        Me.uneTAGE2.Name = "uneTAGE2"
        Me.uneTAGE2.Nullable = True
        Me.uneTAGE2.Size = New System.Drawing.Size(60, 21)
        Me.uneTAGE2.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneTAGE2.TabIndex = 4
        '
        'uneTAGE3
        '
        Me.uneTAGE3.FormatString = "0"
        Me.uneTAGE3.iBSAutoSelect = True
        Me.uneTAGE3.iBSFNr = 0
        Me.uneTAGE3.iBSMerkmal01 = Nothing
        Me.uneTAGE3.iBSMerkmal02 = Nothing
        Me.uneTAGE3.iBSPruefStatus = Nothing
        Me.uneTAGE3.iBSSMOD_ok = False
        Me.uneTAGE3.Location = New System.Drawing.Point(40, 109)
        Me.uneTAGE3.MaskInput = "nnn"
        Me.uneTAGE3.MaxValue = 999
        Me.uneTAGE3.MinValue = 0
        Me.uneTAGE3.Name = "uneTAGE3"
        Me.uneTAGE3.Nullable = True
        Me.uneTAGE3.Size = New System.Drawing.Size(60, 21)
        Me.uneTAGE3.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneTAGE3.TabIndex = 8
        '
        'uneTAGE1
        '
        Me.uneTAGE1.FormatString = "0"
        Me.uneTAGE1.iBSAutoSelect = True
        Me.uneTAGE1.iBSFNr = 0
        Me.uneTAGE1.iBSMerkmal01 = Nothing
        Me.uneTAGE1.iBSMerkmal02 = Nothing
        Me.uneTAGE1.iBSPruefStatus = Nothing
        Me.uneTAGE1.iBSSMOD_ok = False
        Me.uneTAGE1.Location = New System.Drawing.Point(40, 53)
        Me.uneTAGE1.MaskInput = "nnn"
        Me.uneTAGE1.MaxValue = 999
        Me.uneTAGE1.MinValue = 0
        Me.uneTAGE1.Name = "uneTAGE1"
        Me.uneTAGE1.Nullable = True
        Me.uneTAGE1.Size = New System.Drawing.Size(60, 21)
        Me.uneTAGE1.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneTAGE1.TabIndex = 0
        '
        'ucboFAELLIG2
        '
        Me.ucboFAELLIG2.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFAELLIG2.iBSMerkmal01 = Nothing
        Me.ucboFAELLIG2.iBSMerkmal02 = Nothing
        Me.ucboFAELLIG2.Location = New System.Drawing.Point(223, 80)
        Me.ucboFAELLIG2.Name = "ucboFAELLIG2"
        Me.ucboFAELLIG2.Size = New System.Drawing.Size(250, 22)
        Me.ucboFAELLIG2.TabIndex = 6
        '
        'ucboFAELLIG3
        '
        Me.ucboFAELLIG3.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFAELLIG3.iBSMerkmal01 = Nothing
        Me.ucboFAELLIG3.iBSMerkmal02 = Nothing
        Me.ucboFAELLIG3.Location = New System.Drawing.Point(223, 108)
        Me.ucboFAELLIG3.Name = "ucboFAELLIG3"
        Me.ucboFAELLIG3.Size = New System.Drawing.Size(250, 22)
        Me.ucboFAELLIG3.TabIndex = 10
        '
        'ucboFAELLIG1
        '
        Me.ucboFAELLIG1.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFAELLIG1.iBSMerkmal01 = Nothing
        Me.ucboFAELLIG1.iBSMerkmal02 = Nothing
        Me.ucboFAELLIG1.Location = New System.Drawing.Point(223, 52)
        Me.ucboFAELLIG1.Name = "ucboFAELLIG1"
        Me.ucboFAELLIG1.Size = New System.Drawing.Size(250, 22)
        Me.ucboFAELLIG1.TabIndex = 2
        '
        'TELLERIOLabel13
        '
        Me.TELLERIOLabel13.AutoSize = True
        Me.TELLERIOLabel13.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel13.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel13.Location = New System.Drawing.Point(220, 25)
        Me.TELLERIOLabel13.Name = "TELLERIOLabel13"
        Me.TELLERIOLabel13.Size = New System.Drawing.Size(124, 13)
        Me.TELLERIOLabel13.TabIndex = 68
        Me.TELLERIOLabel13.Text = "Errechnung der Fälligkeit"
        '
        'uteBEZ
        '
        Me.uteBEZ.iBSAutoSelect = True
        Me.uteBEZ.iBSFNr = 0
        Me.uteBEZ.iBSMerkmal01 = Nothing
        Me.uteBEZ.iBSMerkmal02 = Nothing
        Me.uteBEZ.iBSPruefStatus = Nothing
        Me.uteBEZ.iBSSMOD_ok = False
        Me.uteBEZ.iBSSuchFeld = True
        Me.uteBEZ.Location = New System.Drawing.Point(223, 19)
        Me.uteBEZ.MaxLength = 50
        Me.uteBEZ.Name = "uteBEZ"
        Me.uteBEZ.ShowOverflowIndicator = True
        Me.uteBEZ.Size = New System.Drawing.Size(338, 21)
        Me.uteBEZ.TabIndex = 1
        '
        'TELLERIOLabel4
        '
        Me.TELLERIOLabel4.AutoSize = True
        Me.TELLERIOLabel4.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel4.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel4.Location = New System.Drawing.Point(8, 23)
        Me.TELLERIOLabel4.Name = "TELLERIOLabel4"
        Me.TELLERIOLabel4.Size = New System.Drawing.Size(101, 13)
        Me.TELLERIOLabel4.TabIndex = 10
        Me.TELLERIOLabel4.Text = "Zahlungsbedingung"
        '
        'uneZB
        '
        Me.uneZB.FormatString = "0"
        Me.uneZB.iBSAutoSelect = True
        Me.uneZB.iBSFNr = 0
        Me.uneZB.iBSMerkmal01 = Nothing
        Me.uneZB.iBSMerkmal02 = Nothing
        Me.uneZB.iBSPruefStatus = Nothing
        Me.uneZB.iBSSMOD_ok = False
        Me.uneZB.iBSSuchFeld = True
        Me.uneZB.Location = New System.Drawing.Point(115, 19)
        Me.uneZB.MaskInput = "nnn"
        Me.uneZB.MaxValue = 999
        Me.uneZB.MinValue = 0
        Me.uneZB.Name = "uneZB"
        Me.uneZB.Nullable = True
        Me.uneZB.Size = New System.Drawing.Size(45, 21)
        Me.uneZB.TabIndex = 0
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.ContextMenuStrip = Me.cmnAusgabeExcel
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSLayoutVerwalten = True
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(4, 52)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(647, 160)
        Me.ugAnzeige.TabIndex = 0
        '
        'cmnAusgabeExcel
        '
        Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
        Me.cmnAusgabeExcel.Size = New System.Drawing.Size(180, 26)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(179, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(483, 532)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 24)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "Ende"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(569, 532)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(80, 24)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "Speichern"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(655, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Enabled = False
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem3.Text = "----------------------------"
        '
        'tsmiMaskeMaskeNeueSuche
        '
        Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
        Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem1.Text = "----------------------------"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe, Me.tsmiHilfeInfo})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'grpZB
        '
        Me.grpZB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpZB.Controls.Add(Me.uneZB)
        Me.grpZB.Controls.Add(Me.TELLERIOLabel4)
        Me.grpZB.Controls.Add(Me.uteBEZ)
        Me.grpZB.Location = New System.Drawing.Point(3, 3)
        Me.grpZB.Name = "grpZB"
        Me.grpZB.Size = New System.Drawing.Size(641, 50)
        Me.grpZB.TabIndex = 0
        Me.grpZB.TabStop = False
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(655, 25)
        Me.toolstripPGM.TabIndex = 34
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
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'panHauptBereich
        '
        Me.panHauptBereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHauptBereich.Controls.Add(Me.grpZB)
        Me.panHauptBereich.Controls.Add(Me.GroupBox1)
        Me.panHauptBereich.Location = New System.Drawing.Point(4, 218)
        Me.panHauptBereich.Name = "panHauptBereich"
        Me.panHauptBereich.Size = New System.Drawing.Size(647, 308)
        Me.panHauptBereich.TabIndex = 35
        '
        'FIZAHLUNGSBED
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 585)
        Me.Controls.Add(Me.panHauptBereich)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.btnSpeichern)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "FIZAHLUNGSBED"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Verwaltung Zahlungsbedingungen"
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteZUTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAG_MONAT2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAG_MONAT3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAG_MONAT1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePROZ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePROZ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePROZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAGE2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAGE3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTAGE1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFAELLIG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFAELLIG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFAELLIG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.grpZB.ResumeLayout(False)
        Me.grpZB.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.panHauptBereich.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneZB As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents grpZB As System.Windows.Forms.GroupBox
    Friend WithEvents uteBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ucboFAELLIG1 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents panHauptBereich As System.Windows.Forms.Panel
    Friend WithEvents ucboFAELLIG2 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ucboFAELLIG3 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uneTAGE2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneTAGE3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneTAGE1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents unePROZ1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents unePROZ2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents unePROZ3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneTAG_MONAT2 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneTAG_MONAT3 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneTAG_MONAT1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteZUTEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsmiMaskeMaskeNeueSuche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
