<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENBRIEF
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENBRIEF))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.utcpAdressen = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnAufkleber = New CYLARIA.ENTW.iBS.iBSButton
        Me.ugAuswahl = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.lblSuche = New CYLARIA.ENTW.iBS.iBSLabel
        Me.btnAusgabe = New CYLARIA.ENTW.iBS.iBSButton
        Me.txtSuchtext = New CYLARIA.ENTW.iBS.iBSTextBox
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton
        Me.utcpText = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton
        Me.ugTexte = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.LLRTFCTexte = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.LL_RtfTexte = New combit.Reporting.ListLabel(Me.components)
        Me.btnTextSpeichern = New CYLARIA.ENTW.iBS.iBSButton
        Me.statusstripBottom = New System.Windows.Forms.StatusStrip
        Me.tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMarkieren = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMarkierenAusGLAdressen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.utcpSHared = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.utcpAdressen.SuspendLayout()
        CType(Me.ugAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcpText.SuspendLayout()
        CType(Me.ugTexte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusstripBottom.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.utcpSHared.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'utcpAdressen
        '
        Me.utcpAdressen.Controls.Add(Me.btnAufkleber)
        Me.utcpAdressen.Controls.Add(Me.ugAuswahl)
        Me.utcpAdressen.Controls.Add(Me.lblSuche)
        Me.utcpAdressen.Controls.Add(Me.btnAusgabe)
        Me.utcpAdressen.Controls.Add(Me.txtSuchtext)
        Me.utcpAdressen.Controls.Add(Me.btnEnde)
        Me.utcpAdressen.Location = New System.Drawing.Point(1, 23)
        Me.utcpAdressen.Name = "utcpAdressen"
        Me.utcpAdressen.Size = New System.Drawing.Size(966, 518)
        '
        'btnAufkleber
        '
        Me.btnAufkleber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAufkleber.Location = New System.Drawing.Point(406, 485)
        Me.btnAufkleber.Name = "btnAufkleber"
        Me.btnAufkleber.Size = New System.Drawing.Size(106, 23)
        Me.btnAufkleber.TabIndex = 13
        Me.btnAufkleber.Text = "Aufkleber"
        Me.btnAufkleber.UseVisualStyleBackColor = True
        '
        'ugAuswahl
        '
        Me.ugAuswahl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAuswahl.Location = New System.Drawing.Point(0, 3)
        Me.ugAuswahl.Name = "ugAuswahl"
        Me.ugAuswahl.Size = New System.Drawing.Size(966, 469)
        Me.ugAuswahl.TabIndex = 0
        '
        'lblSuche
        '
        Me.lblSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSuche.AutoSize = True
        Me.lblSuche.iBSMerkmal01 = Nothing
        Me.lblSuche.iBSMerkmal02 = Nothing
        Me.lblSuche.Location = New System.Drawing.Point(11, 490)
        Me.lblSuche.Name = "lblSuche"
        Me.lblSuche.Size = New System.Drawing.Size(55, 13)
        Me.lblSuche.TabIndex = 11
        Me.lblSuche.Text = "Suchtext: "
        '
        'btnAusgabe
        '
        Me.btnAusgabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAusgabe.Location = New System.Drawing.Point(801, 485)
        Me.btnAusgabe.Name = "btnAusgabe"
        Me.btnAusgabe.Size = New System.Drawing.Size(152, 23)
        Me.btnAusgabe.TabIndex = 10
        Me.btnAusgabe.Text = "Ausgabe"
        Me.btnAusgabe.UseVisualStyleBackColor = True
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.iBSAutoSelect = False
        Me.txtSuchtext.iBSDisplayFormat = Nothing
        Me.txtSuchtext.iBSFeldTyp = CYLARIA.ENTW.iBS.iBSTextBox.iBSEnumFeldTyp.CHAR
        Me.txtSuchtext.iBSFNr = 0
        Me.txtSuchtext.iBSMerkmal01 = Nothing
        Me.txtSuchtext.iBSMerkmal02 = Nothing
        Me.txtSuchtext.iBSPruefStatus = Nothing
        Me.txtSuchtext.iBSSMOD_ok = False
        Me.txtSuchtext.Location = New System.Drawing.Point(72, 487)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(143, 20)
        Me.txtSuchtext.TabIndex = 12
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(720, 485)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 10
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'utcpText
        '
        Me.utcpText.Controls.Add(Me.btnNeu)
        Me.utcpText.Controls.Add(Me.ugTexte)
        Me.utcpText.Controls.Add(Me.LLRTFCTexte)
        Me.utcpText.Controls.Add(Me.btnTextSpeichern)
        Me.utcpText.Location = New System.Drawing.Point(-10000, -10000)
        Me.utcpText.Name = "utcpText"
        Me.utcpText.Size = New System.Drawing.Size(966, 518)
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNeu.Location = New System.Drawing.Point(11, 484)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 205
        Me.btnNeu.Text = "&Neuer Text"
        '
        'ugTexte
        '
        Me.ugTexte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugTexte.Location = New System.Drawing.Point(-1, 0)
        Me.ugTexte.Name = "ugTexte"
        Me.ugTexte.Size = New System.Drawing.Size(169, 472)
        Me.ugTexte.TabIndex = 199
        '
        'LLRTFCTexte
        '
        Me.LLRTFCTexte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LLRTFCTexte.Location = New System.Drawing.Point(174, 0)
        Me.LLRTFCTexte.Name = "LLRTFCTexte"
        Me.LLRTFCTexte.ParentComponent = Me.LL_RtfTexte
        Me.LLRTFCTexte.Size = New System.Drawing.Size(795, 472)
        Me.LLRTFCTexte.TabIndex = 3
        Me.LLRTFCTexte.Text = "Serientextte verwalten"
        '
        'LL_RtfTexte
        '
        Me.LL_RtfTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RtfTexte.AutoProjectStream = Nothing
        Me.LL_RtfTexte.LockNextChar = 8288
        Me.LL_RtfTexte.MaxRTFVersion = 65280
        Me.LL_RtfTexte.PhantomSpace = 8203
        Me.LL_RtfTexte.PreviewControl = Nothing
        Me.LL_RtfTexte.Unit = combit.Reporting.LlUnits.SysDefault
        Me.LL_RtfTexte.UseHardwareCopiesForLabels = False
        Me.LL_RtfTexte.UseTableSchemaForDesignMode = False
        '
        'btnTextSpeichern
        '
        Me.btnTextSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTextSpeichern.Location = New System.Drawing.Point(801, 485)
        Me.btnTextSpeichern.Name = "btnTextSpeichern"
        Me.btnTextSpeichern.Size = New System.Drawing.Size(152, 23)
        Me.btnTextSpeichern.TabIndex = 11
        Me.btnTextSpeichern.Text = "Text speichern"
        Me.btnTextSpeichern.UseVisualStyleBackColor = True
        '
        'statusstripBottom
        '
        Me.statusstripBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslHinweis})
        Me.statusstripBottom.Location = New System.Drawing.Point(0, 574)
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiMarkieren, Me.tsmiFZ})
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
        Me.tsmiMaske.Size = New System.Drawing.Size(49, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = CType(resources.GetObject("tsmiMaskeNeuerSatz.Image"), System.Drawing.Image)
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Text"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = CType(resources.GetObject("tsmiMaskeSpeichern.Image"), System.Drawing.Image)
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Image = CType(resources.GetObject("tsmiMaskeLoeschen.Image"), System.Drawing.Image)
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiMarkieren
        '
        Me.tsmiMarkieren.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMarkierenAusGLAdressen})
        Me.tsmiMarkieren.Name = "tsmiMarkieren"
        Me.tsmiMarkieren.Size = New System.Drawing.Size(66, 20)
        Me.tsmiMarkieren.Text = "Markieren"
        '
        'tsmiMarkierenAusGLAdressen
        '
        Me.tsmiMarkierenAusGLAdressen.Name = "tsmiMarkierenAusGLAdressen"
        Me.tsmiMarkierenAusGLAdressen.Size = New System.Drawing.Size(297, 22)
        Me.tsmiMarkierenAusGLAdressen.Text = "Angezeigte Adressen aus Adressverwaltung"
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
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(125, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(122, 6)
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.utcpSHared)
        Me.utcPGM.Controls.Add(Me.utcpAdressen)
        Me.utcPGM.Controls.Add(Me.utcpText)
        Me.utcPGM.Location = New System.Drawing.Point(0, 50)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.utcpSHared
        Me.utcPGM.Size = New System.Drawing.Size(970, 544)
        Me.utcPGM.TabIndex = 137
        Me.utcPGM.TabPageMargins.Bottom = 0
        Me.utcPGM.TabPageMargins.Left = 0
        Me.utcPGM.TabPageMargins.Right = 0
        Me.utcPGM.TabPageMargins.Top = 0
        UltraTab1.Key = "AUSWAHL"
        UltraTab1.TabPage = Me.utcpAdressen
        UltraTab1.Text = "Auswahl Adressen"
        UltraTab2.Key = "TEXTE"
        UltraTab2.TabPage = Me.utcpText
        UltraTab2.Text = "Auswahl / Verwaltung Texte"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'utcpSHared
        '
        Me.utcpSHared.Controls.Add(Me.btnEnde)
        Me.utcpSHared.Location = New System.Drawing.Point(-10000, -10000)
        Me.utcpSHared.Name = "utcpSHared"
        Me.utcpSHared.Size = New System.Drawing.Size(966, 518)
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
        'GLADRESSENBRIEF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 622)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.statusstripBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENBRIEF"
        ' Placed by Load (at the menu's start position), not centred on the menu as the base form's CenterParent would have Mono do after Load.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Briefe schreiben"
        Me.Controls.SetChildIndex(Me.statusstripBottom, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.utcpAdressen.ResumeLayout(False)
        Me.utcpAdressen.PerformLayout()
        CType(Me.ugAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcpText.ResumeLayout(False)
        CType(Me.ugTexte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusstripBottom.ResumeLayout(False)
        Me.statusstripBottom.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.utcpSHared.ResumeLayout(False)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents statusstripBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslHinweis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ugAuswahl As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents utcpSHared As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents utcpAdressen As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblSuche As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents txtSuchtext As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents btnAusgabe As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents utcpText As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents LLRTFCTexte As combit.Reporting.ListLabelRTFControl
    Friend WithEvents LL_RtfTexte As combit.Reporting.ListLabel
    Friend WithEvents btnTextSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ugTexte As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnNeu As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAufkleber As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMarkieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMarkierenAusGLAdressen As System.Windows.Forms.ToolStripMenuItem
End Class
