<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBARCODE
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBARCODE))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uosFirma = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.uteLetzterBarcode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uteErsterBarcode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnMuster = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uchkMitVN = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uneAnzStellen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneErsteNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uteSuffix = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.utePraefix = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uosFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLetzterBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteErsterBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzStellen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneErsteNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSuffix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePraefix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.uteLetzterBarcode)
        Me.UltraTabPageControl1.Controls.Add(Me.uteErsterBarcode)
        Me.UltraTabPageControl1.Controls.Add(Me.Label7)
        Me.UltraTabPageControl1.Controls.Add(Me.Label6)
        Me.UltraTabPageControl1.Controls.Add(Me.btnMuster)
        Me.UltraTabPageControl1.Controls.Add(Me.Label5)
        Me.UltraTabPageControl1.Controls.Add(Me.uneAnzahl)
        Me.UltraTabPageControl1.Controls.Add(Me.uchkMitVN)
        Me.UltraTabPageControl1.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1.Controls.Add(Me.uneAnzStellen)
        Me.UltraTabPageControl1.Controls.Add(Me.uneErsteNr)
        Me.UltraTabPageControl1.Controls.Add(Me.uteSuffix)
        Me.UltraTabPageControl1.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.utePraefix)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(538, 301)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uosFirma)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 200)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(515, 69)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sind die gedruckten Barcodes firmenbezogen oder firmenunabhängig?"
        '
        'uosFirma
        '
        Me.uosFirma.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "FAXXX"
        ValueListItem1.DisplayText = "Barcodes sind firmenbezogen"
        ValueListItem2.DataValue = "FA000"
        ValueListItem2.DisplayText = "Barcodes sind firmenunabhängig"
        Me.uosFirma.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosFirma.ItemSpacingVertical = 5
        Me.uosFirma.Location = New System.Drawing.Point(16, 28)
        Me.uosFirma.Name = "uosFirma"
        Me.uosFirma.Size = New System.Drawing.Size(493, 30)
        Me.uosFirma.TabIndex = 0
        '
        'uteLetzterBarcode
        '
        Me.uteLetzterBarcode.Location = New System.Drawing.Point(351, 161)
        Me.uteLetzterBarcode.Name = "uteLetzterBarcode"
        Me.uteLetzterBarcode.ReadOnly = True
        Me.uteLetzterBarcode.Size = New System.Drawing.Size(179, 21)
        Me.uteLetzterBarcode.TabIndex = 16
        Me.uteLetzterBarcode.TabStop = False
        '
        'uteErsterBarcode
        '
        Me.uteErsterBarcode.Location = New System.Drawing.Point(64, 161)
        Me.uteErsterBarcode.Name = "uteErsterBarcode"
        Me.uteErsterBarcode.ReadOnly = True
        Me.uteErsterBarcode.Size = New System.Drawing.Size(179, 21)
        Me.uteErsterBarcode.TabIndex = 14
        Me.uteErsterBarcode.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(348, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Letzter Barcode"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(61, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Erster Barcode"
        '
        'btnMuster
        '
        Me.btnMuster.Location = New System.Drawing.Point(64, 104)
        Me.btnMuster.Name = "btnMuster"
        Me.btnMuster.Size = New System.Drawing.Size(466, 23)
        Me.btnMuster.TabIndex = 6
        Me.btnMuster.Text = "Muster"
        Me.btnMuster.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(156, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Anzahl"
        '
        'uneAnzahl
        '
        Appearance28.TextHAlignAsString = "Left"
        Me.uneAnzahl.Appearance = Appearance28
        Me.uneAnzahl.FormatString = "0"
        Me.uneAnzahl.Location = New System.Drawing.Point(201, 37)
        Me.uneAnzahl.MaxValue = 9999
        Me.uneAnzahl.MinValue = 1
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.Size = New System.Drawing.Size(42, 21)
        Me.uneAnzahl.TabIndex = 2
        Me.tipFTaste.SetToolTip(Me.uneAnzahl, "Hier die Anzahl AUfkleber eingeben")
        '
        'uchkMitVN
        '
        Me.uchkMitVN.Location = New System.Drawing.Point(333, 37)
        Me.uchkMitVN.Name = "uchkMitVN"
        Me.uchkMitVN.Size = New System.Drawing.Size(111, 20)
        Me.uchkMitVN.TabIndex = 3
        Me.uchkMitVN.Text = "mit Vorlaufnullen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(453, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Länge"
        '
        'uneAnzStellen
        '
        Appearance35.TextHAlignAsString = "Left"
        Me.uneAnzStellen.Appearance = Appearance35
        Me.uneAnzStellen.Enabled = False
        Me.uneAnzStellen.FormatString = "0"
        Me.uneAnzStellen.Location = New System.Drawing.Point(496, 37)
        Me.uneAnzStellen.MaxValue = 10
        Me.uneAnzStellen.MinValue = 1
        Me.uneAnzStellen.Name = "uneAnzStellen"
        Me.uneAnzStellen.Size = New System.Drawing.Size(33, 21)
        Me.uneAnzStellen.TabIndex = 4
        Me.tipFTaste.SetToolTip(Me.uneAnzStellen, "Anzahl Stellen, falls mit Vorlaufnullen")
        '
        'uneErsteNr
        '
        Appearance55.TextHAlignAsString = "Left"
        Me.uneErsteNr.Appearance = Appearance55
        Me.uneErsteNr.Location = New System.Drawing.Point(64, 37)
        Me.uneErsteNr.MinValue = 0
        Me.uneErsteNr.Name = "uneErsteNr"
        Me.uneErsteNr.Size = New System.Drawing.Size(86, 21)
        Me.uneErsteNr.TabIndex = 1
        '
        'uteSuffix
        '
        Me.uteSuffix.Location = New System.Drawing.Point(64, 64)
        Me.uteSuffix.Name = "uteSuffix"
        Me.uteSuffix.Size = New System.Drawing.Size(86, 21)
        Me.uteSuffix.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Suffix"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Beginn"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Präfix"
        '
        'utePraefix
        '
        Me.utePraefix.Location = New System.Drawing.Point(64, 10)
        Me.utePraefix.Name = "utePraefix"
        Me.utePraefix.Size = New System.Drawing.Size(86, 21)
        Me.utePraefix.TabIndex = 0
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(374, 275)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 8
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(455, 275)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 627)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(542, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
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
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(542, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = Global.GL.My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "Neues Symbol"
        Me.tsbNeu.ToolTipText = "Neues Archivierung"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = Global.GL.My.Resources.Resources.save_16
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "Speichern"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = Global.GL.My.Resources.Resources.trash_16
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = Global.GL.My.Resources.Resources.close_16
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = Global.GL.My.Resources.Resources.srch_16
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
        Me.tsbHardCopy.Image = Global.GL.My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Location = New System.Drawing.Point(0, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde, Me.btnOK})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(542, 327)
        Me.utcPGM.TabIndex = 0
        UltraTab1.Key = "FORT"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "fortlaufend"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(538, 301)
        '
        'GLBARCODE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(542, 406)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLBARCODE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Barcodes erstellen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uosFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLetzterBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteErsterBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzStellen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneErsteNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSuffix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePraefix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utePraefix As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uchkMitVN As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uneAnzStellen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneErsteNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uteSuffix As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents uteLetzterBarcode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uteErsterBarcode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnMuster As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uosFirma As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
