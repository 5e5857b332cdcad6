<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLMENUVERW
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
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("NEU")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLMENUVERW))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFunktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGLMenuVerwExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ugProgramme = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.uTreeMenu = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.cmnuuTreeMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiMenuVor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMenuNach = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMenuUnter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTextVor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTextNach = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiUmbenennen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ucboNAME = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblNAME = New System.Windows.Forms.Label()
        Me.cmnuProgramme = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiPGMFinden = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPGM = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.ugProgramme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uTreeMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuuTreeMenu.SuspendLayout()
        CType(Me.ucboNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuProgramme.SuspendLayout()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFunktionen, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(892, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
        '
        'tsmiFunktionen
        '
        Me.tsmiFunktionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGLMenuVerwExport})
        Me.tsmiFunktionen.Name = "tsmiFunktionen"
        Me.tsmiFunktionen.Size = New System.Drawing.Size(72, 20)
        Me.tsmiFunktionen.Text = "Funktionen"
        '
        'tsmiGLMenuVerwExport
        '
        Me.tsmiGLMenuVerwExport.Name = "tsmiGLMenuVerwExport"
        Me.tsmiGLMenuVerwExport.Size = New System.Drawing.Size(170, 22)
        Me.tsmiGLMenuVerwExport.Text = "Menü exportieren"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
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
        'ugProgramme
        '
        Me.ugProgramme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugProgramme.iBSHilfe_Einsprung = Nothing
        Me.ugProgramme.iBSMerkmal01 = Nothing
        Me.ugProgramme.iBSMerkmal02 = Nothing
        Me.ugProgramme.Location = New System.Drawing.Point(13, 42)
        Me.ugProgramme.Name = "ugProgramme"
        Me.ugProgramme.Size = New System.Drawing.Size(507, 485)
        Me.ugProgramme.TabIndex = 14
        '
        'uTreeMenu
        '
        Me.uTreeMenu.AllowDrop = True
        Me.uTreeMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.uTreeMenu.ContextMenuStrip = Me.cmnuuTreeMenu
        Me.uTreeMenu.Location = New System.Drawing.Point(12, 42)
        Me.uTreeMenu.Name = "uTreeMenu"
        Override1.AllowAutoDragExpand = CType(2, Infragistics.Win.UltraWinTree.AllowAutoDragExpand)
        Me.uTreeMenu.Override = Override1
        Me.uTreeMenu.Size = New System.Drawing.Size(317, 485)
        Me.uTreeMenu.TabIndex = 13
        '
        'cmnuuTreeMenu
        '
        Me.cmnuuTreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMenuVor, Me.tsmiMenuNach, Me.ToolStripSeparator4, Me.tsmiMenuUnter, Me.ToolStripSeparator5, Me.tsmiTextVor, Me.tsmiTextNach, Me.ToolStripSeparator6, Me.tsmiUmbenennen, Me.ToolStripSeparator3, Me.tsmiLoeschen})
        Me.cmnuuTreeMenu.Name = "cmnuuTreeMenu"
        Me.cmnuuTreeMenu.Size = New System.Drawing.Size(226, 182)
        '
        'tsmiMenuVor
        '
        Me.tsmiMenuVor.Name = "tsmiMenuVor"
        Me.tsmiMenuVor.Size = New System.Drawing.Size(225, 22)
        Me.tsmiMenuVor.Tag = "VOR"
        Me.tsmiMenuVor.Text = "Menü vor diesem Eintrag"
        '
        'tsmiMenuNach
        '
        Me.tsmiMenuNach.Name = "tsmiMenuNach"
        Me.tsmiMenuNach.Size = New System.Drawing.Size(225, 22)
        Me.tsmiMenuNach.Tag = "NACH"
        Me.tsmiMenuNach.Text = "Menü nach diesem Eintrag"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(222, 6)
        '
        'tsmiMenuUnter
        '
        Me.tsmiMenuUnter.Name = "tsmiMenuUnter"
        Me.tsmiMenuUnter.Size = New System.Drawing.Size(225, 22)
        Me.tsmiMenuUnter.Tag = "UNTER"
        Me.tsmiMenuUnter.Text = "Untermenü zu diesem Eintrag"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(222, 6)
        '
        'tsmiTextVor
        '
        Me.tsmiTextVor.Name = "tsmiTextVor"
        Me.tsmiTextVor.Size = New System.Drawing.Size(225, 22)
        Me.tsmiTextVor.Tag = "TVOR"
        Me.tsmiTextVor.Text = "Text vor diesem Eintrag"
        '
        'tsmiTextNach
        '
        Me.tsmiTextNach.Name = "tsmiTextNach"
        Me.tsmiTextNach.Size = New System.Drawing.Size(225, 22)
        Me.tsmiTextNach.Tag = "TNACH"
        Me.tsmiTextNach.Text = "Text nach diesem Eintrag"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(222, 6)
        '
        'tsmiUmbenennen
        '
        Me.tsmiUmbenennen.Name = "tsmiUmbenennen"
        Me.tsmiUmbenennen.Size = New System.Drawing.Size(225, 22)
        Me.tsmiUmbenennen.Text = "Eintrag umbenennen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(222, 6)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(225, 22)
        Me.tsmiLoeschen.Tag = "LOE"
        Me.tsmiLoeschen.Text = "Eintrag löschen"
        '
        'ucboNAME
        '
        Appearance5.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        EditorButton4.Appearance = Appearance5
        EditorButton4.Key = "NEU"
        Me.ucboNAME.ButtonsRight.Add(EditorButton4)
        Me.ucboNAME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ucboNAME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2.TextVAlignAsString = "Middle"
        Me.ucboNAME.DisplayLayout.Override.CellAppearance = Appearance2
        Appearance3.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ucboNAME.DisplayLayout.Override.RowAppearance = Appearance3
        Me.ucboNAME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Me.ucboNAME.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboNAME.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ucboNAME.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboNAME.DisplayStyle = CType(0, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.ucboNAME.DropDownStyle = CType(1, Infragistics.Win.UltraWinGrid.UltraComboStyle)
        Me.ucboNAME.Location = New System.Drawing.Point(50, 14)
        Me.ucboNAME.MaxLength = 8
        Me.ucboNAME.Name = "ucboNAME"
        Me.ucboNAME.Size = New System.Drawing.Size(146, 22)
        Me.ucboNAME.TabIndex = 12
        '
        'lblNAME
        '
        Me.lblNAME.AutoSize = True
        Me.lblNAME.Location = New System.Drawing.Point(9, 18)
        Me.lblNAME.Name = "lblNAME"
        Me.lblNAME.Size = New System.Drawing.Size(35, 13)
        Me.lblNAME.TabIndex = 1
        Me.lblNAME.Text = "Name"
        '
        'cmnuProgramme
        '
        Me.cmnuProgramme.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiPGMFinden})
        Me.cmnuProgramme.Name = "cmnuDGV"
        Me.cmnuProgramme.Size = New System.Drawing.Size(209, 26)
        '
        'tsmiPGMFinden
        '
        Me.tsmiPGMFinden.Name = "tsmiPGMFinden"
        Me.tsmiPGMFinden.Size = New System.Drawing.Size(208, 22)
        Me.tsmiPGMFinden.Text = "Programm im Menü finden"
        '
        'btnPGM
        '
        Me.btnPGM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPGM.Location = New System.Drawing.Point(394, 532)
        Me.btnPGM.Name = "btnPGM"
        Me.btnPGM.Size = New System.Drawing.Size(126, 24)
        Me.btnPGM.TabIndex = 143
        Me.btnPGM.Text = "Programme verwalten"
        Me.btnPGM.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(172, 533)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(157, 23)
        Me.btnSpeichern.TabIndex = 144
        Me.btnSpeichern.Text = "Menü speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(12, 533)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(161, 23)
        Me.btnEnde.TabIndex = 145
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Location = New System.Drawing.Point(0, 52)
        Me.splitPGM.Name = "splitPGM"
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.uTreeMenu)
        Me.splitPGM.Panel1.Controls.Add(Me.lblNAME)
        Me.splitPGM.Panel1.Controls.Add(Me.btnSpeichern)
        Me.splitPGM.Panel1.Controls.Add(Me.btnEnde)
        Me.splitPGM.Panel1.Controls.Add(Me.ucboNAME)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.ugProgramme)
        Me.splitPGM.Panel2.Controls.Add(Me.btnPGM)
        Me.splitPGM.Size = New System.Drawing.Size(892, 563)
        Me.splitPGM.SplitterDistance = 348
        Me.splitPGM.SplitterWidth = 8
        Me.splitPGM.TabIndex = 146
        '
        'GLMENUVERW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(892, 644)
        Me.Controls.Add(Me.splitPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLMENUVERW"
        Me.Text = "Menüs und Programme verwalten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.splitPGM, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.ugProgramme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uTreeMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuuTreeMenu.ResumeLayout(False)
        CType(Me.ucboNAME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuProgramme.ResumeLayout(False)
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel1.PerformLayout()
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.ResumeLayout(False)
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

    Friend WithEvents lblNAME As System.Windows.Forms.Label
    Friend WithEvents btnPGM As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents cmnuProgramme As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiPGMFinden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ucboNAME As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents uTreeMenu As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents ugProgramme As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents tsmiFunktionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGLMenuVerwExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuuTreeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiMenuVor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMenuNach As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiMenuUnter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiUmbenennen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextVor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextNach As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

End Class
