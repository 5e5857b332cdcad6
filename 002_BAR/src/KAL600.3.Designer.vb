Partial Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL600))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.IBSLabel13.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel13.TabIndex = 338
        Me.IBSLabel13.Text = "Lohngruppe 4"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(120, 109)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel12.TabIndex = 337
        Me.IBSLabel12.Text = "Lohngruppe 5"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(120, 84)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel11.TabIndex = 336
        Me.IBSLabel11.Text = "Lohngruppe 6"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(120, 46)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel9.TabIndex = 328
        Me.IBSLabel9.Text = "Gehaltsgruppe"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B1_A3_GES
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.B1_A3_GES.Appearance = Appearance3
        Me.B1_A3_GES.AutoSize = False
        Me.B1_A3_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_A3_GES.iBSAutoSelect = False
        Me.B1_A3_GES.iBSFNr = 0
        Me.B1_A3_GES.iBSMerkmal01 = Nothing
        Me.B1_A3_GES.iBSMerkmal02 = Nothing
        Me.B1_A3_GES.iBSPruefStatus = Nothing
        Me.B1_A3_GES.iBSSMOD_ok = False
        Me.B1_A3_GES.Location = New System.Drawing.Point(470, 46)
        Me.B1_A3_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_A3_GES.MaxLength = 8
        Me.B1_A3_GES.Name = "B1_A3_GES"
        Me.B1_A3_GES.ReadOnly = True
        Me.B1_A3_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_A3_GES.TabIndex = 327
        Me.B1_A3_GES.TabStop = False
        '
        'B1_A3_LON
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.B1_A3_LON.Appearance = Appearance4
        Me.B1_A3_LON.AutoSize = False
        Me.B1_A3_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_A3_LON.iBSAutoSelect = False
        Me.B1_A3_LON.iBSFNr = 0
        Me.B1_A3_LON.iBSMerkmal01 = Nothing
        Me.B1_A3_LON.iBSMerkmal02 = Nothing
        Me.B1_A3_LON.iBSPruefStatus = Nothing
        Me.B1_A3_LON.iBSSMOD_ok = False
        Me.B1_A3_LON.Location = New System.Drawing.Point(331, 46)
        Me.B1_A3_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_A3_LON.MaxLength = 8
        Me.B1_A3_LON.Name = "B1_A3_LON"
        Me.B1_A3_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_A3_LON.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(120, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 2)
        Me.GroupBox1.TabIndex = 324
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "0"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(461, 19)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel5.TabIndex = 323
        Me.IBSLabel5.Text = "Gesamtlohn"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IBSLabel4
        '
        Me.IBSLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(317, 19)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel4.TabIndex = 322
        Me.IBSLabel4.Text = "Stundenlohn"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IBSLabel3
        '
        Me.IBSLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(251, 19)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(58, 25)
        Me.IBSLabel3.TabIndex = 321
        Me.IBSLabel3.Text = "Anzahl"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IBSLabel1
        '
        Me.IBSLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 46)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel1.TabIndex = 319
        Me.IBSLabel1.Text = "Aufsichten"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OZ_Label
        '
        Me.OZ_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(7, 84)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(100, 25)
        Me.OZ_Label.TabIndex = 318
        Me.OZ_Label.Text = "Arbeitskräfte"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(5, 818)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(128, 25)
        Me.UPB.TabIndex = 418
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(852, 818)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(315, 25)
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1182, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_NORM, Me.ToolStripSeparator6, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_UML, Me.ToolStripSeparator7, Me.tsm_SCHRIST, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(344, 6)
        '
        'tsm_UML
        '
        Me.tsm_UML.CheckOnClick = True
        Me.tsm_UML.Name = "tsm_UML"
        Me.tsm_UML.Size = New System.Drawing.Size(347, 24)
        Me.tsm_UML.Text = "Übergabe Mittellohn in Projektzuschläge"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(344, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(347, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(344, 6)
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
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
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
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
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
        Me.F7.Location = New System.Drawing.Point(528, 818)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(315, 25)
        Me.F7.TabIndex = 842
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(204, 818)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 843
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL600
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1182, 883)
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
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "KAL600"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL600 - Anlage 4.4 DB Kalkulationsmittellohn"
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
        CType(Me.GB_6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_6.ResumeLayout(False)
        CType(Me.B6_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_SUM_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_SON_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_SON_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_NNF_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_NNF_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_KGW_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B6_KGW_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_3.ResumeLayout(False)
        CType(Me.B3_SU_VZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_VZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_SZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_LZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_LZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_EZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_EZUL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_FSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_FSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_SSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_NSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_NSTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_SU_USTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B3_USTD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_2.ResumeLayout(False)
        CType(Me.B2_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2_SU_ERH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2_LE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2_BZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B2_BZN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_5.ResumeLayout(False)
        CType(Me.B5_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_PRO_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_ZWI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_NKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_STD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_NKO_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_VPF_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_FKO_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_RZV_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_REG_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_VPF_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_FKO_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_RZV_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_REG_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_VPF_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_FKO_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_RZV_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_REG_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_AUS_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_AUS_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B5_AUS_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_4.ResumeLayout(False)
        CType(Me.B4_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B4_SU_SOZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B4_SOZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_1.ResumeLayout(False)
        CType(Me.B1_GML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_SU_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_SU_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L1_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L1_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L1_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L2_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L2_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L2_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L3_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L3_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L3_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L4_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L4_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L4_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L5_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L5_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L5_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L6_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L6_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_L6_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_A3_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_A3_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B1_A3_LON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
