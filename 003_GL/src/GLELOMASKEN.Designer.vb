<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLELOMASKEN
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
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLELOMASKEN))
		Me.btnNeu = New System.Windows.Forms.Button
		Me.grpFELDxx = New System.Windows.Forms.GroupBox
		Me.ucboFELD14 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ14 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD13 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ13 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD12 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ12 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD11 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ11 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD10 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ10 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD09 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ09 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD08 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ08 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD07 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ07 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD06 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ06 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD05 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ05 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD04 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ04 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD03 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ03 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD02 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ02 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD00 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ00 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.ucboFELD01 = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.uteELO_FELDBEZ01 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem
		Me.uteBEZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
		Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid
		Me.btnEnde = New System.Windows.Forms.Button
		Me.btnSpeichern = New System.Windows.Forms.Button
		Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
		Me.mnuPGM = New System.Windows.Forms.MenuStrip
		Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem
		Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
		Me.grpZB = New System.Windows.Forms.GroupBox
		Me.ucboELO_MASKID = New CYLARIA.ENTW.iBS.iBSuCombo
		Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
		Me.uteID = New CYLARIA.ENTW.iBS.iBSuTextEditor
		Me.toolstripPGM = New System.Windows.Forms.ToolStrip
		Me.tsbNeu = New System.Windows.Forms.ToolStripButton
		Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
		Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
		Me.tsbEnde = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.tsbSuchen = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
		Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
		Me.panHauptBereich = New System.Windows.Forms.Panel
		Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
		Me.grpFELDxx.SuspendLayout()
		CType(Me.ucboFELD14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD09, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ09, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD08, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ08, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD07, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ07, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD06, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ06, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD05, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ05, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD04, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ04, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD03, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ03, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD02, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ02, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD00, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ00, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ucboFELD01, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteELO_FELDBEZ01, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.cmnAusgabeExcel.SuspendLayout()
		CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mnuPGM.SuspendLayout()
		Me.grpZB.SuspendLayout()
		CType(Me.ucboELO_MASKID, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteID, System.ComponentModel.ISupportInitialize).BeginInit()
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
		'grpFELDxx
		'
		Me.grpFELDxx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD14)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ14)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD13)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ13)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD12)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ12)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD11)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ11)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD10)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ10)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD09)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ09)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD08)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ08)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD07)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ07)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD06)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ06)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD05)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ05)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD04)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ04)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD03)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ03)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD02)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ02)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD00)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ00)
		Me.grpFELDxx.Controls.Add(Me.ucboFELD01)
		Me.grpFELDxx.Controls.Add(Me.uteELO_FELDBEZ01)
		Me.grpFELDxx.Location = New System.Drawing.Point(3, 59)
		Me.grpFELDxx.Name = "grpFELDxx"
		Me.grpFELDxx.Size = New System.Drawing.Size(723, 241)
		Me.grpFELDxx.TabIndex = 1
		Me.grpFELDxx.TabStop = False
		'
		'ucboFELD14
		'
		Me.ucboFELD14.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD14.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD14.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD14.iBSMerkmal01 = Nothing
		Me.ucboFELD14.iBSMerkmal02 = Nothing
		Me.ucboFELD14.Location = New System.Drawing.Point(553, 180)
		Me.ucboFELD14.Name = "ucboFELD14"
		Me.ucboFELD14.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD14.TabIndex = 14
		'
		'uteELO_FELDBEZ14
		'
		Me.uteELO_FELDBEZ14.iBSAutoSelect = False
		Me.uteELO_FELDBEZ14.iBSFNr = 0
		Me.uteELO_FELDBEZ14.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ14.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ14.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ14.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ14.Location = New System.Drawing.Point(399, 181)
		Me.uteELO_FELDBEZ14.Name = "uteELO_FELDBEZ14"
		Me.uteELO_FELDBEZ14.ReadOnly = True
		Me.uteELO_FELDBEZ14.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ14.TabIndex = 54
		Me.uteELO_FELDBEZ14.TabStop = False
		'
		'ucboFELD13
		'
		Me.ucboFELD13.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD13.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD13.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD13.iBSMerkmal01 = Nothing
		Me.ucboFELD13.iBSMerkmal02 = Nothing
		Me.ucboFELD13.Location = New System.Drawing.Point(553, 153)
		Me.ucboFELD13.Name = "ucboFELD13"
		Me.ucboFELD13.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD13.TabIndex = 13
		'
		'uteELO_FELDBEZ13
		'
		Me.uteELO_FELDBEZ13.iBSAutoSelect = False
		Me.uteELO_FELDBEZ13.iBSFNr = 0
		Me.uteELO_FELDBEZ13.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ13.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ13.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ13.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ13.Location = New System.Drawing.Point(399, 154)
		Me.uteELO_FELDBEZ13.Name = "uteELO_FELDBEZ13"
		Me.uteELO_FELDBEZ13.ReadOnly = True
		Me.uteELO_FELDBEZ13.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ13.TabIndex = 51
		Me.uteELO_FELDBEZ13.TabStop = False
		'
		'ucboFELD12
		'
		Me.ucboFELD12.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD12.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD12.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD12.iBSMerkmal01 = Nothing
		Me.ucboFELD12.iBSMerkmal02 = Nothing
		Me.ucboFELD12.Location = New System.Drawing.Point(553, 126)
		Me.ucboFELD12.Name = "ucboFELD12"
		Me.ucboFELD12.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD12.TabIndex = 12
		'
		'uteELO_FELDBEZ12
		'
		Me.uteELO_FELDBEZ12.iBSAutoSelect = False
		Me.uteELO_FELDBEZ12.iBSFNr = 0
		Me.uteELO_FELDBEZ12.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ12.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ12.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ12.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ12.Location = New System.Drawing.Point(399, 127)
		Me.uteELO_FELDBEZ12.Name = "uteELO_FELDBEZ12"
		Me.uteELO_FELDBEZ12.ReadOnly = True
		Me.uteELO_FELDBEZ12.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ12.TabIndex = 48
		Me.uteELO_FELDBEZ12.TabStop = False
		'
		'ucboFELD11
		'
		Me.ucboFELD11.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD11.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD11.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD11.iBSMerkmal01 = Nothing
		Me.ucboFELD11.iBSMerkmal02 = Nothing
		Me.ucboFELD11.Location = New System.Drawing.Point(553, 99)
		Me.ucboFELD11.Name = "ucboFELD11"
		Me.ucboFELD11.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD11.TabIndex = 11
		'
		'uteELO_FELDBEZ11
		'
		Me.uteELO_FELDBEZ11.iBSAutoSelect = False
		Me.uteELO_FELDBEZ11.iBSFNr = 0
		Me.uteELO_FELDBEZ11.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ11.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ11.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ11.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ11.Location = New System.Drawing.Point(399, 100)
		Me.uteELO_FELDBEZ11.Name = "uteELO_FELDBEZ11"
		Me.uteELO_FELDBEZ11.ReadOnly = True
		Me.uteELO_FELDBEZ11.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ11.TabIndex = 45
		Me.uteELO_FELDBEZ11.TabStop = False
		'
		'ucboFELD10
		'
		Me.ucboFELD10.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD10.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD10.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD10.iBSMerkmal01 = Nothing
		Me.ucboFELD10.iBSMerkmal02 = Nothing
		Me.ucboFELD10.Location = New System.Drawing.Point(553, 72)
		Me.ucboFELD10.Name = "ucboFELD10"
		Me.ucboFELD10.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD10.TabIndex = 10
		'
		'uteELO_FELDBEZ10
		'
		Me.uteELO_FELDBEZ10.iBSAutoSelect = False
		Me.uteELO_FELDBEZ10.iBSFNr = 0
		Me.uteELO_FELDBEZ10.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ10.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ10.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ10.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ10.Location = New System.Drawing.Point(399, 73)
		Me.uteELO_FELDBEZ10.Name = "uteELO_FELDBEZ10"
		Me.uteELO_FELDBEZ10.ReadOnly = True
		Me.uteELO_FELDBEZ10.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ10.TabIndex = 42
		Me.uteELO_FELDBEZ10.TabStop = False
		'
		'ucboFELD09
		'
		Me.ucboFELD09.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD09.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD09.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD09.iBSMerkmal01 = Nothing
		Me.ucboFELD09.iBSMerkmal02 = Nothing
		Me.ucboFELD09.Location = New System.Drawing.Point(553, 45)
		Me.ucboFELD09.Name = "ucboFELD09"
		Me.ucboFELD09.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD09.TabIndex = 9
		'
		'uteELO_FELDBEZ09
		'
		Me.uteELO_FELDBEZ09.iBSAutoSelect = False
		Me.uteELO_FELDBEZ09.iBSFNr = 0
		Me.uteELO_FELDBEZ09.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ09.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ09.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ09.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ09.Location = New System.Drawing.Point(399, 46)
		Me.uteELO_FELDBEZ09.Name = "uteELO_FELDBEZ09"
		Me.uteELO_FELDBEZ09.ReadOnly = True
		Me.uteELO_FELDBEZ09.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ09.TabIndex = 39
		Me.uteELO_FELDBEZ09.TabStop = False
		'
		'ucboFELD08
		'
		Me.ucboFELD08.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD08.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD08.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD08.iBSMerkmal01 = Nothing
		Me.ucboFELD08.iBSMerkmal02 = Nothing
		Me.ucboFELD08.Location = New System.Drawing.Point(553, 18)
		Me.ucboFELD08.Name = "ucboFELD08"
		Me.ucboFELD08.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD08.TabIndex = 8
		'
		'uteELO_FELDBEZ08
		'
		Me.uteELO_FELDBEZ08.iBSAutoSelect = False
		Me.uteELO_FELDBEZ08.iBSFNr = 0
		Me.uteELO_FELDBEZ08.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ08.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ08.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ08.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ08.Location = New System.Drawing.Point(399, 19)
		Me.uteELO_FELDBEZ08.Name = "uteELO_FELDBEZ08"
		Me.uteELO_FELDBEZ08.ReadOnly = True
		Me.uteELO_FELDBEZ08.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ08.TabIndex = 36
		Me.uteELO_FELDBEZ08.TabStop = False
		'
		'ucboFELD07
		'
		Me.ucboFELD07.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD07.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD07.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD07.iBSMerkmal01 = Nothing
		Me.ucboFELD07.iBSMerkmal02 = Nothing
		Me.ucboFELD07.Location = New System.Drawing.Point(193, 207)
		Me.ucboFELD07.Name = "ucboFELD07"
		Me.ucboFELD07.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD07.TabIndex = 7
		'
		'uteELO_FELDBEZ07
		'
		Me.uteELO_FELDBEZ07.iBSAutoSelect = False
		Me.uteELO_FELDBEZ07.iBSFNr = 0
		Me.uteELO_FELDBEZ07.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ07.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ07.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ07.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ07.Location = New System.Drawing.Point(39, 208)
		Me.uteELO_FELDBEZ07.Name = "uteELO_FELDBEZ07"
		Me.uteELO_FELDBEZ07.ReadOnly = True
		Me.uteELO_FELDBEZ07.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ07.TabIndex = 33
		Me.uteELO_FELDBEZ07.TabStop = False
		'
		'ucboFELD06
		'
		Me.ucboFELD06.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD06.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD06.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD06.iBSMerkmal01 = Nothing
		Me.ucboFELD06.iBSMerkmal02 = Nothing
		Me.ucboFELD06.Location = New System.Drawing.Point(193, 180)
		Me.ucboFELD06.Name = "ucboFELD06"
		Me.ucboFELD06.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD06.TabIndex = 6
		'
		'uteELO_FELDBEZ06
		'
		Me.uteELO_FELDBEZ06.iBSAutoSelect = False
		Me.uteELO_FELDBEZ06.iBSFNr = 0
		Me.uteELO_FELDBEZ06.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ06.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ06.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ06.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ06.Location = New System.Drawing.Point(39, 181)
		Me.uteELO_FELDBEZ06.Name = "uteELO_FELDBEZ06"
		Me.uteELO_FELDBEZ06.ReadOnly = True
		Me.uteELO_FELDBEZ06.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ06.TabIndex = 30
		Me.uteELO_FELDBEZ06.TabStop = False
		'
		'ucboFELD05
		'
		Me.ucboFELD05.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD05.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD05.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD05.iBSMerkmal01 = Nothing
		Me.ucboFELD05.iBSMerkmal02 = Nothing
		Me.ucboFELD05.Location = New System.Drawing.Point(193, 153)
		Me.ucboFELD05.Name = "ucboFELD05"
		Me.ucboFELD05.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD05.TabIndex = 5
		'
		'uteELO_FELDBEZ05
		'
		Me.uteELO_FELDBEZ05.iBSAutoSelect = False
		Me.uteELO_FELDBEZ05.iBSFNr = 0
		Me.uteELO_FELDBEZ05.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ05.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ05.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ05.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ05.Location = New System.Drawing.Point(39, 154)
		Me.uteELO_FELDBEZ05.Name = "uteELO_FELDBEZ05"
		Me.uteELO_FELDBEZ05.ReadOnly = True
		Me.uteELO_FELDBEZ05.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ05.TabIndex = 27
		Me.uteELO_FELDBEZ05.TabStop = False
		'
		'ucboFELD04
		'
		Me.ucboFELD04.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD04.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD04.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD04.iBSMerkmal01 = Nothing
		Me.ucboFELD04.iBSMerkmal02 = Nothing
		Me.ucboFELD04.Location = New System.Drawing.Point(193, 126)
		Me.ucboFELD04.Name = "ucboFELD04"
		Me.ucboFELD04.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD04.TabIndex = 4
		'
		'uteELO_FELDBEZ04
		'
		Me.uteELO_FELDBEZ04.iBSAutoSelect = False
		Me.uteELO_FELDBEZ04.iBSFNr = 0
		Me.uteELO_FELDBEZ04.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ04.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ04.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ04.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ04.Location = New System.Drawing.Point(39, 127)
		Me.uteELO_FELDBEZ04.Name = "uteELO_FELDBEZ04"
		Me.uteELO_FELDBEZ04.ReadOnly = True
		Me.uteELO_FELDBEZ04.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ04.TabIndex = 24
		Me.uteELO_FELDBEZ04.TabStop = False
		'
		'ucboFELD03
		'
		Me.ucboFELD03.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD03.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD03.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD03.iBSMerkmal01 = Nothing
		Me.ucboFELD03.iBSMerkmal02 = Nothing
		Me.ucboFELD03.Location = New System.Drawing.Point(193, 99)
		Me.ucboFELD03.Name = "ucboFELD03"
		Me.ucboFELD03.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD03.TabIndex = 3
		'
		'uteELO_FELDBEZ03
		'
		Me.uteELO_FELDBEZ03.iBSAutoSelect = False
		Me.uteELO_FELDBEZ03.iBSFNr = 0
		Me.uteELO_FELDBEZ03.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ03.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ03.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ03.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ03.Location = New System.Drawing.Point(39, 100)
		Me.uteELO_FELDBEZ03.Name = "uteELO_FELDBEZ03"
		Me.uteELO_FELDBEZ03.ReadOnly = True
		Me.uteELO_FELDBEZ03.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ03.TabIndex = 21
		Me.uteELO_FELDBEZ03.TabStop = False
		'
		'ucboFELD02
		'
		Me.ucboFELD02.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD02.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD02.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD02.iBSMerkmal01 = Nothing
		Me.ucboFELD02.iBSMerkmal02 = Nothing
		Me.ucboFELD02.Location = New System.Drawing.Point(193, 72)
		Me.ucboFELD02.Name = "ucboFELD02"
		Me.ucboFELD02.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD02.TabIndex = 2
		'
		'uteELO_FELDBEZ02
		'
		Me.uteELO_FELDBEZ02.iBSAutoSelect = False
		Me.uteELO_FELDBEZ02.iBSFNr = 0
		Me.uteELO_FELDBEZ02.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ02.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ02.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ02.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ02.Location = New System.Drawing.Point(39, 73)
		Me.uteELO_FELDBEZ02.Name = "uteELO_FELDBEZ02"
		Me.uteELO_FELDBEZ02.ReadOnly = True
		Me.uteELO_FELDBEZ02.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ02.TabIndex = 18
		Me.uteELO_FELDBEZ02.TabStop = False
		'
		'ucboFELD00
		'
		Me.ucboFELD00.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD00.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD00.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD00.iBSMerkmal01 = Nothing
		Me.ucboFELD00.iBSMerkmal02 = Nothing
		Me.ucboFELD00.Location = New System.Drawing.Point(193, 17)
		Me.ucboFELD00.Name = "ucboFELD00"
		Me.ucboFELD00.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD00.TabIndex = 0
		'
		'uteELO_FELDBEZ00
		'
		Me.uteELO_FELDBEZ00.iBSAutoSelect = False
		Me.uteELO_FELDBEZ00.iBSFNr = 0
		Me.uteELO_FELDBEZ00.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ00.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ00.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ00.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ00.Location = New System.Drawing.Point(39, 18)
		Me.uteELO_FELDBEZ00.Name = "uteELO_FELDBEZ00"
		Me.uteELO_FELDBEZ00.ReadOnly = True
		Me.uteELO_FELDBEZ00.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ00.TabIndex = 15
		Me.uteELO_FELDBEZ00.TabStop = False
		'
		'ucboFELD01
		'
		Me.ucboFELD01.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboFELD01.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboFELD01.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboFELD01.iBSMerkmal01 = Nothing
		Me.ucboFELD01.iBSMerkmal02 = Nothing
		Me.ucboFELD01.Location = New System.Drawing.Point(193, 44)
		Me.ucboFELD01.Name = "ucboFELD01"
		Me.ucboFELD01.Size = New System.Drawing.Size(155, 22)
		Me.ucboFELD01.TabIndex = 1
		'
		'uteELO_FELDBEZ01
		'
		Me.uteELO_FELDBEZ01.iBSAutoSelect = False
		Me.uteELO_FELDBEZ01.iBSFNr = 0
		Me.uteELO_FELDBEZ01.iBSMerkmal01 = Nothing
		Me.uteELO_FELDBEZ01.iBSMerkmal02 = Nothing
		Me.uteELO_FELDBEZ01.iBSPruefStatus = Nothing
		Me.uteELO_FELDBEZ01.iBSSMOD_ok = False
		Me.uteELO_FELDBEZ01.Location = New System.Drawing.Point(39, 45)
		Me.uteELO_FELDBEZ01.Name = "uteELO_FELDBEZ01"
		Me.uteELO_FELDBEZ01.ReadOnly = True
		Me.uteELO_FELDBEZ01.Size = New System.Drawing.Size(148, 21)
		Me.uteELO_FELDBEZ01.TabIndex = 12
		Me.uteELO_FELDBEZ01.TabStop = False
		'
		'cmnAusgabeExcel
		'
		Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
		Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
		Me.cmnAusgabeExcel.Size = New System.Drawing.Size(182, 26)
		'
		'tsmiAusgabeExcel
		'
		Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
		Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(181, 22)
		Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
		'
		'uteBEZ1
		'
		Me.uteBEZ1.iBSAutoSelect = True
		Me.uteBEZ1.iBSFNr = 0
		Me.uteBEZ1.iBSMerkmal01 = Nothing
		Me.uteBEZ1.iBSMerkmal02 = Nothing
		Me.uteBEZ1.iBSPruefStatus = Nothing
		Me.uteBEZ1.iBSSMOD_ok = False
		Me.uteBEZ1.iBSSuchFeld = True
		Me.uteBEZ1.Location = New System.Drawing.Point(112, 19)
		Me.uteBEZ1.MaxLength = 30
		Me.uteBEZ1.Name = "uteBEZ1"
		Me.uteBEZ1.ShowOverflowIndicator = True
		Me.uteBEZ1.Size = New System.Drawing.Size(236, 21)
		Me.uteBEZ1.TabIndex = 1
		'
		'IBSLabel4
		'
		Me.IBSLabel4.AutoSize = True
		Me.IBSLabel4.iBSMerkmal01 = Nothing
		Me.IBSLabel4.iBSMerkmal02 = Nothing
		Me.IBSLabel4.Location = New System.Drawing.Point(8, 23)
		Me.IBSLabel4.Name = "IBSLabel4"
		Me.IBSLabel4.Size = New System.Drawing.Size(18, 13)
		Me.IBSLabel4.TabIndex = 10
		Me.IBSLabel4.Text = "ID"
		'
		'ugAnzeige
		'
		Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ugAnzeige.ContextMenuStrip = Me.cmnAusgabeExcel
		Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
		Me.ugAnzeige.iBSMerkmal01 = Nothing
		Me.ugAnzeige.iBSMerkmal02 = Nothing
		Me.ugAnzeige.Location = New System.Drawing.Point(4, 52)
		Me.ugAnzeige.Name = "ugAnzeige"
		Me.ugAnzeige.Size = New System.Drawing.Size(732, 160)
		Me.ugAnzeige.TabIndex = 0
		'
		'btnEnde
		'
		Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnEnde.Location = New System.Drawing.Point(568, 532)
		Me.btnEnde.Name = "btnEnde"
		Me.btnEnde.Size = New System.Drawing.Size(80, 24)
		Me.btnEnde.TabIndex = 2
		Me.btnEnde.Text = "Ende"
		'
		'btnSpeichern
		'
		Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSpeichern.Location = New System.Drawing.Point(654, 532)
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
		Me.mnuPGM.Size = New System.Drawing.Size(740, 24)
		Me.mnuPGM.TabIndex = 31
		Me.mnuPGM.Text = "MenuStrip1"
		'
		'tsmiMaske
		'
		Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
		Me.tsmiMaske.Name = "tsmiMaske"
		Me.tsmiMaske.Size = New System.Drawing.Size(49, 20)
		Me.tsmiMaske.Text = "&Maske"
		'
		'tsmiMaskeSuchen
		'
		Me.tsmiMaskeSuchen.Image = My.Resources.srch_16
		Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
		Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
		Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(224, 22)
		Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
		'
		'tsmiMaskeNeuerSatz
		'
		Me.tsmiMaskeNeuerSatz.Image = My.Resources.new_16
		Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
		Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(224, 22)
		Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
		'
		'tsmiMaskeSpeichern
		'
		Me.tsmiMaskeSpeichern.Image = My.Resources.save_16
		Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
		Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
		Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(224, 22)
		Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
		'
		'tsmiMaskeLoeschen
		'
		Me.tsmiMaskeLoeschen.Enabled = False
		Me.tsmiMaskeLoeschen.Image = My.Resources.trash_16
		Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
		Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
		Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(224, 22)
		Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(224, 22)
		Me.ToolStripMenuItem3.Text = "----------------------------"
		'
		'tsmiMaskeMaskeNeueSuche
		'
		Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
		Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
		Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(224, 22)
		Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
		Me.ToolStripMenuItem1.Text = "----------------------------"
		'
		'tsmiMaskeBeenden
		'
		Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
		Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(224, 22)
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
		Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(117, 22)
		Me.tsmiHilfeHilfe.Text = "Hilfe"
		'
		'tsmiHilfeInfo
		'
		Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
		Me.tsmiHilfeInfo.Size = New System.Drawing.Size(117, 22)
		Me.tsmiHilfeInfo.Text = "Info..."
		'
		'grpZB
		'
		Me.grpZB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpZB.Controls.Add(Me.ucboELO_MASKID)
		Me.grpZB.Controls.Add(Me.IBSLabel1)
		Me.grpZB.Controls.Add(Me.uteID)
		Me.grpZB.Controls.Add(Me.IBSLabel4)
		Me.grpZB.Controls.Add(Me.uteBEZ1)
		Me.grpZB.Location = New System.Drawing.Point(3, 3)
		Me.grpZB.Name = "grpZB"
		Me.grpZB.Size = New System.Drawing.Size(726, 50)
		Me.grpZB.TabIndex = 0
		Me.grpZB.TabStop = False
		'
		'ucboELO_MASKID
		'
		Me.ucboELO_MASKID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.ucboELO_MASKID.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
		Me.ucboELO_MASKID.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
		Me.ucboELO_MASKID.iBSMerkmal01 = Nothing
		Me.ucboELO_MASKID.iBSMerkmal02 = Nothing
		Me.ucboELO_MASKID.Location = New System.Drawing.Point(399, 19)
		Me.ucboELO_MASKID.Name = "ucboELO_MASKID"
		Me.ucboELO_MASKID.Size = New System.Drawing.Size(224, 22)
		Me.ucboELO_MASKID.TabIndex = 2
		'
		'IBSLabel1
		'
		Me.IBSLabel1.AutoSize = True
		Me.IBSLabel1.iBSMerkmal01 = Nothing
		Me.IBSLabel1.iBSMerkmal02 = Nothing
		Me.IBSLabel1.Location = New System.Drawing.Point(354, 23)
		Me.IBSLabel1.Name = "IBSLabel1"
		Me.IBSLabel1.Size = New System.Drawing.Size(39, 13)
		Me.IBSLabel1.TabIndex = 11
		Me.IBSLabel1.Text = "Maske"
		'
		'uteID
		'
		Me.uteID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.uteID.iBSAutoSelect = True
		Me.uteID.iBSFNr = 0
		Me.uteID.iBSMerkmal01 = Nothing
		Me.uteID.iBSMerkmal02 = Nothing
		Me.uteID.iBSPruefStatus = Nothing
		Me.uteID.iBSSMOD_ok = False
		Me.uteID.iBSSuchFeld = True
		Me.uteID.Location = New System.Drawing.Point(39, 19)
		Me.uteID.MaxLength = 14
		Me.uteID.Name = "uteID"
		Me.uteID.Size = New System.Drawing.Size(58, 21)
		Me.uteID.TabIndex = 0
		'
		'toolstripPGM
		'
		Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
		Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
		Me.toolstripPGM.Name = "toolstripPGM"
		Me.toolstripPGM.Size = New System.Drawing.Size(740, 25)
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
		Me.panHauptBereich.Controls.Add(Me.grpFELDxx)
		Me.panHauptBereich.Location = New System.Drawing.Point(4, 218)
		Me.panHauptBereich.Name = "panHauptBereich"
		Me.panHauptBereich.Size = New System.Drawing.Size(732, 308)
		Me.panHauptBereich.TabIndex = 35
		'
		'GLELOMASKEN
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(740, 585)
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
		Me.Name = "GLELOMASKEN"
		Me.ShowInTaskbar = True
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.Text = "Verwaltung ELO-Masken"
		Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
		Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
		Me.Controls.SetChildIndex(Me.btnEnde, 0)
		Me.Controls.SetChildIndex(Me.mnuPGM, 0)
		Me.Controls.SetChildIndex(Me.btnNeu, 0)
		Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
		Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
		Me.grpFELDxx.ResumeLayout(False)
		Me.grpFELDxx.PerformLayout()
		CType(Me.ucboFELD14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD09, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ09, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD08, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ08, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD07, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ07, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD06, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ06, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD05, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ05, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD04, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ04, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD03, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ03, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD02, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ02, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD00, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ00, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ucboFELD01, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteELO_FELDBEZ01, System.ComponentModel.ISupportInitialize).EndInit()
		Me.cmnAusgabeExcel.ResumeLayout(False)
		CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mnuPGM.ResumeLayout(False)
		Me.mnuPGM.PerformLayout()
		Me.grpZB.ResumeLayout(False)
		Me.grpZB.PerformLayout()
		CType(Me.ucboELO_MASKID, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteID, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents grpFELDxx As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents grpZB As System.Windows.Forms.GroupBox
    Friend WithEvents uteBEZ1 As CYLARIA.ENTW.iBS.iBSuTextEditor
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
    Friend WithEvents panHauptBereich As System.Windows.Forms.Panel
    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsmiMaskeMaskeNeueSuche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uteID As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboELO_MASKID As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboFELD14 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ14 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD13 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ13 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD12 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ12 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD11 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ11 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD10 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ10 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD09 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ09 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD08 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD07 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD06 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD05 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD04 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD03 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD02 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD00 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ00 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboFELD01 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteELO_FELDBEZ01 As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
