<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADM001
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
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("NEU")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADM001))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFZSuchenDotNet = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.grpMenu = New System.Windows.Forms.GroupBox()
        Me.ucboNAME = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.tabPGM = New System.Windows.Forms.TabControl()
        Me.pgeProgramme = New System.Windows.Forms.TabPage()
        Me.btnPGMHoch = New System.Windows.Forms.Button()
        Me.btnPGMRunter = New System.Windows.Forms.Button()
        Me.btnPGMRaus = New System.Windows.Forms.Button()
        Me.btnPGMRein = New System.Windows.Forms.Button()
        Me.grpP = New System.Windows.Forms.GroupBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.dgvPGM = New System.Windows.Forms.DataGridView()
        Me.cmnuDGV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiPGMFinden = New System.Windows.Forms.ToolStripMenuItem()
        Me.pgeMenu = New System.Windows.Forms.TabPage()
        Me.btnMenuRaus = New System.Windows.Forms.Button()
        Me.grpM = New System.Windows.Forms.GroupBox()
        Me.chkText = New System.Windows.Forms.CheckBox()
        Me.lblMEN_STUFE = New System.Windows.Forms.Label()
        Me.txtMEN_STUFE = New System.Windows.Forms.TextBox()
        Me.btnMenuRein = New System.Windows.Forms.Button()
        Me.txtTEXT = New System.Windows.Forms.TextBox()
        Me.txtLFD_NR = New System.Windows.Forms.TextBox()
        Me.lblLFD_NR = New System.Windows.Forms.Label()
        Me.txtUMEN_STUFE = New System.Windows.Forms.TextBox()
        Me.lblUMEN_STUFE = New System.Windows.Forms.Label()
        Me.lblTEXT = New System.Windows.Forms.Label()
        Me.tvwMenu = New System.Windows.Forms.TreeView()
        Me.cmnuTVW = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiPGMVerschieben = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMenuUmbenennen = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgMENU = New System.Windows.Forms.ImageList(Me.components)
        Me.lblNAME = New System.Windows.Forms.Label()
        Me.btnPGM = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnADMEN003 = New System.Windows.Forms.Button()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.grpMenu.SuspendLayout()
        CType(Me.ucboNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPGM.SuspendLayout()
        Me.pgeProgramme.SuspendLayout()
        Me.grpP.SuspendLayout()
        CType(Me.dgvPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDGV.SuspendLayout()
        Me.pgeMenu.SuspendLayout()
        Me.grpM.SuspendLayout()
        Me.cmnuTVW.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(892, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe, Me.ToolStripSeparator3, Me.tsmiFZSuchenDotNet})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(245, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(242, 6)
        '
        'tsmiFZSuchenDotNet
        '
        Me.tsmiFZSuchenDotNet.Name = "tsmiFZSuchenDotNet"
        Me.tsmiFZSuchenDotNet.Size = New System.Drawing.Size(245, 22)
        Me.tsmiFZSuchenDotNet.Text = "Programme aus Lohn.NET suchen"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator1, Me.tsbSuchen, Me.ToolStripSeparator2, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(892, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.ToolTipText = "Neues Menü anlegen"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = My.Resources.Resources.save_16
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "Speichern"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Menü löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = My.Resources.Resources.close_16
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = My.Resources.Resources.srch_16
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Hardcopy"
        '
        'grpMenu
        '
        Me.grpMenu.Controls.Add(Me.ucboNAME)
        Me.grpMenu.Controls.Add(Me.tabPGM)
        Me.grpMenu.Controls.Add(Me.tvwMenu)
        Me.grpMenu.Controls.Add(Me.lblNAME)
        Me.grpMenu.Location = New System.Drawing.Point(12, 52)
        Me.grpMenu.Name = "grpMenu"
        Me.grpMenu.Size = New System.Drawing.Size(868, 529)
        Me.grpMenu.TabIndex = 0
        Me.grpMenu.TabStop = False
        '
        'ucboNAME
        '
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        EditorButton1.Appearance = Appearance3
        EditorButton1.Key = "NEU"
        Me.ucboNAME.ButtonsRight.Add(EditorButton1)
        Me.ucboNAME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ucboNAME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ucboNAME.DisplayLayout.Override.CellAppearance = Appearance1
        Appearance2.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.ucboNAME.DisplayLayout.Override.RowAppearance = Appearance2
        Me.ucboNAME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ucboNAME.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboNAME.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ucboNAME.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboNAME.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboNAME.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboNAME.Location = New System.Drawing.Point(62, 22)
        Me.ucboNAME.MaxLength = 8
        Me.ucboNAME.Name = "ucboNAME"
        Me.ucboNAME.Size = New System.Drawing.Size(146, 22)
        Me.ucboNAME.TabIndex = 12
        '
        'tabPGM
        '
        Me.tabPGM.Controls.Add(Me.pgeProgramme)
        Me.tabPGM.Controls.Add(Me.pgeMenu)
        Me.tabPGM.Location = New System.Drawing.Point(361, 50)
        Me.tabPGM.Name = "tabPGM"
        Me.tabPGM.SelectedIndex = 0
        Me.tabPGM.Size = New System.Drawing.Size(501, 473)
        Me.tabPGM.TabIndex = 11
        '
        'pgeProgramme
        '
        Me.pgeProgramme.Controls.Add(Me.btnPGMHoch)
        Me.pgeProgramme.Controls.Add(Me.btnPGMRunter)
        Me.pgeProgramme.Controls.Add(Me.btnPGMRaus)
        Me.pgeProgramme.Controls.Add(Me.btnPGMRein)
        Me.pgeProgramme.Controls.Add(Me.grpP)
        Me.pgeProgramme.Location = New System.Drawing.Point(4, 22)
        Me.pgeProgramme.Name = "pgeProgramme"
        Me.pgeProgramme.Padding = New System.Windows.Forms.Padding(3)
        Me.pgeProgramme.Size = New System.Drawing.Size(493, 447)
        Me.pgeProgramme.TabIndex = 0
        Me.pgeProgramme.Text = "Programme"
        Me.pgeProgramme.UseVisualStyleBackColor = True
        '
        'btnPGMHoch
        '
        Me.btnPGMHoch.Enabled = False
        Me.btnPGMHoch.Image = CType(resources.GetObject("btnPGMHoch.Image"), System.Drawing.Image)
        Me.btnPGMHoch.Location = New System.Drawing.Point(9, 359)
        Me.btnPGMHoch.Name = "btnPGMHoch"
        Me.btnPGMHoch.Size = New System.Drawing.Size(35, 35)
        Me.btnPGMHoch.TabIndex = 14
        Me.btnPGMHoch.UseVisualStyleBackColor = True
        '
        'btnPGMRunter
        '
        Me.btnPGMRunter.Enabled = False
        Me.btnPGMRunter.Image = CType(resources.GetObject("btnPGMRunter.Image"), System.Drawing.Image)
        Me.btnPGMRunter.Location = New System.Drawing.Point(9, 400)
        Me.btnPGMRunter.Name = "btnPGMRunter"
        Me.btnPGMRunter.Size = New System.Drawing.Size(35, 35)
        Me.btnPGMRunter.TabIndex = 13
        Me.btnPGMRunter.UseVisualStyleBackColor = True
        '
        'btnPGMRaus
        '
        Me.btnPGMRaus.Enabled = False
        Me.btnPGMRaus.Image = CType(resources.GetObject("btnPGMRaus.Image"), System.Drawing.Image)
        Me.btnPGMRaus.Location = New System.Drawing.Point(9, 66)
        Me.btnPGMRaus.Name = "btnPGMRaus"
        Me.btnPGMRaus.Size = New System.Drawing.Size(35, 35)
        Me.btnPGMRaus.TabIndex = 12
        Me.btnPGMRaus.UseVisualStyleBackColor = True
        '
        'btnPGMRein
        '
        Me.btnPGMRein.Enabled = False
        Me.btnPGMRein.Image = CType(resources.GetObject("btnPGMRein.Image"), System.Drawing.Image)
        Me.btnPGMRein.Location = New System.Drawing.Point(9, 25)
        Me.btnPGMRein.Name = "btnPGMRein"
        Me.btnPGMRein.Size = New System.Drawing.Size(35, 35)
        Me.btnPGMRein.TabIndex = 11
        Me.btnPGMRein.UseVisualStyleBackColor = True
        '
        'grpP
        '
        Me.grpP.Controls.Add(Me.lblFilter)
        Me.grpP.Controls.Add(Me.txtFilter)
        Me.grpP.Controls.Add(Me.dgvPGM)
        Me.grpP.Location = New System.Drawing.Point(50, 6)
        Me.grpP.Name = "grpP"
        Me.grpP.Size = New System.Drawing.Size(437, 435)
        Me.grpP.TabIndex = 10
        Me.grpP.TabStop = False
        Me.grpP.Text = "Programm"
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(16, 412)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(70, 13)
        Me.lblFilter.TabIndex = 9
        Me.lblFilter.Text = "Volltextsuche"
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(92, 409)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(176, 20)
        Me.txtFilter.TabIndex = 8
        '
        'dgvPGM
        '
        Me.dgvPGM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPGM.ContextMenuStrip = Me.cmnuDGV
        Me.dgvPGM.Location = New System.Drawing.Point(19, 19)
        Me.dgvPGM.Name = "dgvPGM"
        Me.dgvPGM.Size = New System.Drawing.Size(412, 384)
        Me.dgvPGM.TabIndex = 7
        '
        'cmnuDGV
        '
        Me.cmnuDGV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPGMFinden})
        Me.cmnuDGV.Name = "cmnuDGV"
        Me.cmnuDGV.Size = New System.Drawing.Size(209, 26)
        '
        'tsmiPGMFinden
        '
        Me.tsmiPGMFinden.Name = "tsmiPGMFinden"
        Me.tsmiPGMFinden.Size = New System.Drawing.Size(208, 22)
        Me.tsmiPGMFinden.Text = "Programm im Menü finden"
        '
        'pgeMenu
        '
        Me.pgeMenu.Controls.Add(Me.btnMenuRaus)
        Me.pgeMenu.Controls.Add(Me.grpM)
        Me.pgeMenu.Location = New System.Drawing.Point(4, 22)
        Me.pgeMenu.Name = "pgeMenu"
        Me.pgeMenu.Padding = New System.Windows.Forms.Padding(3)
        Me.pgeMenu.Size = New System.Drawing.Size(493, 447)
        Me.pgeMenu.TabIndex = 1
        Me.pgeMenu.Text = "Untermenüs und Texte"
        Me.pgeMenu.UseVisualStyleBackColor = True
        '
        'btnMenuRaus
        '
        Me.btnMenuRaus.Enabled = False
        Me.btnMenuRaus.Image = CType(resources.GetObject("btnMenuRaus.Image"), System.Drawing.Image)
        Me.btnMenuRaus.Location = New System.Drawing.Point(126, 226)
        Me.btnMenuRaus.Name = "btnMenuRaus"
        Me.btnMenuRaus.Size = New System.Drawing.Size(35, 35)
        Me.btnMenuRaus.TabIndex = 13
        Me.btnMenuRaus.UseVisualStyleBackColor = True
        '
        'grpM
        '
        Me.grpM.Controls.Add(Me.chkText)
        Me.grpM.Controls.Add(Me.lblMEN_STUFE)
        Me.grpM.Controls.Add(Me.txtMEN_STUFE)
        Me.grpM.Controls.Add(Me.btnMenuRein)
        Me.grpM.Controls.Add(Me.txtTEXT)
        Me.grpM.Controls.Add(Me.txtLFD_NR)
        Me.grpM.Controls.Add(Me.lblLFD_NR)
        Me.grpM.Controls.Add(Me.txtUMEN_STUFE)
        Me.grpM.Controls.Add(Me.lblUMEN_STUFE)
        Me.grpM.Controls.Add(Me.lblTEXT)
        Me.grpM.Location = New System.Drawing.Point(21, 24)
        Me.grpM.Name = "grpM"
        Me.grpM.Size = New System.Drawing.Size(466, 178)
        Me.grpM.TabIndex = 9
        Me.grpM.TabStop = False
        Me.grpM.Text = "Menü / Text"
        '
        'chkText
        '
        Me.chkText.AutoSize = True
        Me.chkText.Location = New System.Drawing.Point(105, 94)
        Me.chkText.Name = "chkText"
        Me.chkText.Size = New System.Drawing.Size(47, 17)
        Me.chkText.TabIndex = 4
        Me.chkText.Text = "Text"
        Me.chkText.UseVisualStyleBackColor = True
        '
        'lblMEN_STUFE
        '
        Me.lblMEN_STUFE.AutoSize = True
        Me.lblMEN_STUFE.Location = New System.Drawing.Point(17, 25)
        Me.lblMEN_STUFE.Name = "lblMEN_STUFE"
        Me.lblMEN_STUFE.Size = New System.Drawing.Size(57, 13)
        Me.lblMEN_STUFE.TabIndex = 7
        Me.lblMEN_STUFE.Text = "Menüstufe"
        '
        'txtMEN_STUFE
        '
        Me.txtMEN_STUFE.Enabled = False
        Me.txtMEN_STUFE.Location = New System.Drawing.Point(105, 22)
        Me.txtMEN_STUFE.MaxLength = 3
        Me.txtMEN_STUFE.Name = "txtMEN_STUFE"
        Me.txtMEN_STUFE.Size = New System.Drawing.Size(41, 20)
        Me.txtMEN_STUFE.TabIndex = 0
        Me.txtMEN_STUFE.TabStop = False
        Me.txtMEN_STUFE.Text = "001"
        Me.txtMEN_STUFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnMenuRein
        '
        Me.btnMenuRein.Image = CType(resources.GetObject("btnMenuRein.Image"), System.Drawing.Image)
        Me.btnMenuRein.Location = New System.Drawing.Point(105, 127)
        Me.btnMenuRein.Name = "btnMenuRein"
        Me.btnMenuRein.Size = New System.Drawing.Size(35, 35)
        Me.btnMenuRein.TabIndex = 5
        Me.btnMenuRein.UseVisualStyleBackColor = True
        '
        'txtTEXT
        '
        Me.txtTEXT.Location = New System.Drawing.Point(105, 58)
        Me.txtTEXT.MaxLength = 40
        Me.txtTEXT.Name = "txtTEXT"
        Me.txtTEXT.Size = New System.Drawing.Size(340, 20)
        Me.txtTEXT.TabIndex = 3
        '
        'txtLFD_NR
        '
        Me.txtLFD_NR.Location = New System.Drawing.Point(196, 22)
        Me.txtLFD_NR.MaxLength = 3
        Me.txtLFD_NR.Name = "txtLFD_NR"
        Me.txtLFD_NR.Size = New System.Drawing.Size(41, 20)
        Me.txtLFD_NR.TabIndex = 1
        Me.txtLFD_NR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLFD_NR
        '
        Me.lblLFD_NR.AutoSize = True
        Me.lblLFD_NR.Location = New System.Drawing.Point(152, 25)
        Me.lblLFD_NR.Name = "lblLFD_NR"
        Me.lblLFD_NR.Size = New System.Drawing.Size(38, 13)
        Me.lblLFD_NR.TabIndex = 5
        Me.lblLFD_NR.Text = "lfd. Nr."
        '
        'txtUMEN_STUFE
        '
        Me.txtUMEN_STUFE.Location = New System.Drawing.Point(331, 22)
        Me.txtUMEN_STUFE.MaxLength = 3
        Me.txtUMEN_STUFE.Name = "txtUMEN_STUFE"
        Me.txtUMEN_STUFE.Size = New System.Drawing.Size(41, 20)
        Me.txtUMEN_STUFE.TabIndex = 2
        Me.txtUMEN_STUFE.TabStop = False
        Me.txtUMEN_STUFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtUMEN_STUFE.Visible = False
        '
        'lblUMEN_STUFE
        '
        Me.lblUMEN_STUFE.AutoSize = True
        Me.lblUMEN_STUFE.Location = New System.Drawing.Point(243, 25)
        Me.lblUMEN_STUFE.Name = "lblUMEN_STUFE"
        Me.lblUMEN_STUFE.Size = New System.Drawing.Size(82, 13)
        Me.lblUMEN_STUFE.TabIndex = 2
        Me.lblUMEN_STUFE.Text = "Untermenüstufe"
        Me.lblUMEN_STUFE.Visible = False
        '
        'lblTEXT
        '
        Me.lblTEXT.AutoSize = True
        Me.lblTEXT.Location = New System.Drawing.Point(17, 61)
        Me.lblTEXT.Name = "lblTEXT"
        Me.lblTEXT.Size = New System.Drawing.Size(69, 13)
        Me.lblTEXT.TabIndex = 3
        Me.lblTEXT.Text = "Bezeichnung"
        '
        'tvwMenu
        '
        Me.tvwMenu.ContextMenuStrip = Me.cmnuTVW
        Me.tvwMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvwMenu.FullRowSelect = True
        Me.tvwMenu.HideSelection = False
        Me.tvwMenu.ImageIndex = 0
        Me.tvwMenu.ImageList = Me.imgMENU
        Me.tvwMenu.Location = New System.Drawing.Point(24, 50)
        Me.tvwMenu.Name = "tvwMenu"
        Me.tvwMenu.SelectedImageIndex = 0
        Me.tvwMenu.Size = New System.Drawing.Size(322, 473)
        Me.tvwMenu.TabIndex = 2
        '
        'cmnuTVW
        '
        Me.cmnuTVW.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPGMVerschieben, Me.tsmiMenuUmbenennen})
        Me.cmnuTVW.Name = "cmnuTVW"
        Me.cmnuTVW.Size = New System.Drawing.Size(203, 48)
        '
        'tsmiPGMVerschieben
        '
        Me.tsmiPGMVerschieben.Name = "tsmiPGMVerschieben"
        Me.tsmiPGMVerschieben.Size = New System.Drawing.Size(202, 22)
        Me.tsmiPGMVerschieben.Text = "Programm verschieben"
        '
        'tsmiMenuUmbenennen
        '
        Me.tsmiMenuUmbenennen.Name = "tsmiMenuUmbenennen"
        Me.tsmiMenuUmbenennen.Size = New System.Drawing.Size(202, 22)
        Me.tsmiMenuUmbenennen.Text = "Menü/Text umbenennen"
        '
        'imgMENU
        '
        Me.imgMENU.ImageStream = CType(resources.GetObject("imgMENU.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMENU.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMENU.Images.SetKeyName(0, "")
        Me.imgMENU.Images.SetKeyName(1, "")
        Me.imgMENU.Images.SetKeyName(2, "app.ico")
        Me.imgMENU.Images.SetKeyName(3, "")
        Me.imgMENU.Images.SetKeyName(4, "Text")
        '
        'lblNAME
        '
        Me.lblNAME.AutoSize = True
        Me.lblNAME.Location = New System.Drawing.Point(21, 26)
        Me.lblNAME.Name = "lblNAME"
        Me.lblNAME.Size = New System.Drawing.Size(35, 13)
        Me.lblNAME.TabIndex = 1
        Me.lblNAME.Text = "Name"
        '
        'btnPGM
        '
        Me.btnPGM.Location = New System.Drawing.Point(386, 587)
        Me.btnPGM.Name = "btnPGM"
        Me.btnPGM.Size = New System.Drawing.Size(126, 24)
        Me.btnPGM.TabIndex = 143
        Me.btnPGM.Text = "Programme verwalten"
        Me.btnPGM.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(197, 587)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(161, 23)
        Me.btnSpeichern.TabIndex = 144
        Me.btnSpeichern.Text = "Menü speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Location = New System.Drawing.Point(36, 587)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(161, 23)
        Me.btnEnde.TabIndex = 145
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnADMEN003
        '
        Me.btnADMEN003.Location = New System.Drawing.Point(518, 587)
        Me.btnADMEN003.Name = "btnADMEN003"
        Me.btnADMEN003.Size = New System.Drawing.Size(126, 24)
        Me.btnADMEN003.TabIndex = 146
        Me.btnADMEN003.Text = "Menüs zuweisen"
        Me.btnADMEN003.UseVisualStyleBackColor = True
        Me.btnADMEN003.Visible = False
        '
        'GLADM001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(892, 644)
        Me.Controls.Add(Me.btnPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnADMEN003)
        Me.Controls.Add(Me.grpMenu)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADM001"
        Me.Text = "Menüs und Programme verwalten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.grpMenu, 0)
        Me.Controls.SetChildIndex(Me.btnADMEN003, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnPGM, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.grpMenu.ResumeLayout(False)
        Me.grpMenu.PerformLayout()
        CType(Me.ucboNAME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPGM.ResumeLayout(False)
        Me.pgeProgramme.ResumeLayout(False)
        Me.grpP.ResumeLayout(False)
        Me.grpP.PerformLayout()
        CType(Me.dgvPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDGV.ResumeLayout(False)
        Me.pgeMenu.ResumeLayout(False)
        Me.grpM.ResumeLayout(False)
        Me.grpM.PerformLayout()
        Me.cmnuTVW.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpMenu As System.Windows.Forms.GroupBox
    Friend WithEvents lblNAME As System.Windows.Forms.Label
    Friend WithEvents tvwMenu As System.Windows.Forms.TreeView
    Friend WithEvents txtLFD_NR As System.Windows.Forms.TextBox
    Friend WithEvents lblLFD_NR As System.Windows.Forms.Label
    Friend WithEvents txtUMEN_STUFE As System.Windows.Forms.TextBox
    Friend WithEvents lblTEXT As System.Windows.Forms.Label
    Friend WithEvents lblUMEN_STUFE As System.Windows.Forms.Label
    Friend WithEvents txtTEXT As System.Windows.Forms.TextBox
    Friend WithEvents dgvPGM As System.Windows.Forms.DataGridView
    Friend WithEvents grpM As System.Windows.Forms.GroupBox
    Friend WithEvents grpP As System.Windows.Forms.GroupBox
    Friend WithEvents btnPGM As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents imgMENU As System.Windows.Forms.ImageList
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tabPGM As System.Windows.Forms.TabControl
    Friend WithEvents pgeProgramme As System.Windows.Forms.TabPage
    Friend WithEvents btnPGMRaus As System.Windows.Forms.Button
    Friend WithEvents btnPGMRein As System.Windows.Forms.Button
    Friend WithEvents pgeMenu As System.Windows.Forms.TabPage
    Friend WithEvents btnPGMHoch As System.Windows.Forms.Button
    Friend WithEvents btnPGMRunter As System.Windows.Forms.Button
    Friend WithEvents btnMenuRein As System.Windows.Forms.Button
    Friend WithEvents btnMenuRaus As System.Windows.Forms.Button
    Friend WithEvents cmnuTVW As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiPGMVerschieben As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMenuUmbenennen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents cmnuDGV As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiPGMFinden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMEN_STUFE As System.Windows.Forms.Label
    Friend WithEvents txtMEN_STUFE As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFZSuchenDotNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnADMEN003 As System.Windows.Forms.Button
    Friend WithEvents chkText As System.Windows.Forms.CheckBox
    Friend WithEvents ucboNAME As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
