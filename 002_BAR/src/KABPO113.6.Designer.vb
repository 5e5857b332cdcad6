Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPO113))
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()

        Me.H_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.Location = New System.Drawing.Point(240, 14)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(70, 25)
        Me.H_ME.TabIndex = 11
        '
        'DD_PA
        '
        Me.DD_PA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_PA.AutoSize = False
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_PA.DisplayLayout.Appearance = Appearance43
        Me.DD_PA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_PA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_PA.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_PA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.DD_PA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_PA.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.DD_PA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_PA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_PA.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_PA.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.DD_PA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_PA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.DD_PA.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_PA.DisplayLayout.Override.CellAppearance = Appearance50
        Me.DD_PA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_PA.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_PA.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.DD_PA.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.DD_PA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_PA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.DD_PA.DisplayLayout.Override.RowAppearance = Appearance53
        Me.DD_PA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_PA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.DD_PA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_PA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_PA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_PA.iBSMerkmal01 = Nothing
        Me.DD_PA.iBSMerkmal02 = Nothing
        Me.DD_PA.Location = New System.Drawing.Point(119, 233)
        Me.DD_PA.Name = "DD_PA"
        Me.DD_PA.Size = New System.Drawing.Size(369, 25)
        Me.DD_PA.TabIndex = 12
        Me.DD_PA.TabStop = False
        Me.DD_PA.Visible = False
        '
        'LV_MENGE
        '
        Me.LV_MENGE.AutoSize = False
        Me.LV_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV_MENGE.iBSAutoSelect = True
        Me.LV_MENGE.iBSFNr = 0
        Me.LV_MENGE.iBSMerkmal01 = Nothing
        Me.LV_MENGE.iBSMerkmal02 = Nothing
        Me.LV_MENGE.iBSPruefStatus = Nothing
        Me.LV_MENGE.iBSSMOD_ok = False
        Me.LV_MENGE.Location = New System.Drawing.Point(118, 14)
        Me.LV_MENGE.MaskInput = "-nnn,nnn,nnn.nnn"
        Me.LV_MENGE.Name = "LV_MENGE"
        Me.LV_MENGE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LV_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.LV_MENGE.TabIndex = 10
        Me.LV_MENGE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'LB_LV_Menge
        '
        Me.LB_LV_Menge.iBSMerkmal01 = Nothing
        Me.LB_LV_Menge.iBSMerkmal02 = Nothing
        Me.LB_LV_Menge.Location = New System.Drawing.Point(10, 14)
        Me.LB_LV_Menge.Name = "LB_LV_Menge"
        Me.LB_LV_Menge.Size = New System.Drawing.Size(96, 22)
        Me.LB_LV_Menge.TabIndex = 50
        Me.LB_LV_Menge.Text = "LV Menge/ME"
        '
        'PANEL_RTF
        '
        Me.PANEL_RTF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PANEL_RTF.Controls.Add(Me.PIBOX)
        Me.PANEL_RTF.Controls.Add(Me.RichTextBox)
        Me.PANEL_RTF.Controls.Add(Me.RTF_TEXT)
        Me.PANEL_RTF.Location = New System.Drawing.Point(9, 9)
        Me.PANEL_RTF.Name = "PANEL_RTF"
        Me.PANEL_RTF.Size = New System.Drawing.Size(360, 371)
        Me.PANEL_RTF.TabIndex = 297
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(124, 235)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(100, 96)
        Me.RichTextBox.TabIndex = 296
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXT.Size = New System.Drawing.Size(360, 371)
        Me.RTF_TEXT.TabIndex = 30
        '
        'GB_OZ
        '
        Me.GB_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OZ.Controls.Add(Me.CB_SCHRITT)
        Me.GB_OZ.Controls.Add(Me.CB_ERMO)
        Me.GB_OZ.Controls.Add(Me.B_VB)
        Me.GB_OZ.Controls.Add(Me.SCHRITT)
        Me.GB_OZ.Controls.Add(Me.LB_OZ)
        Me.GB_OZ.Controls.Add(Me.H_POS)
        Me.GB_OZ.Controls.Add(Me.H_IND)
        Me.GB_OZ.Controls.Add(Me.H_ST1)
        Me.GB_OZ.Controls.Add(Me.H_ST2)
        Me.GB_OZ.Controls.Add(Me.H_ST3)
        Me.GB_OZ.Controls.Add(Me.H_ST4)
        Me.GB_OZ.Controls.Add(Me.H_ST5)
        Me.GB_OZ.iBSHilfe_Einsprung = Nothing
        Me.GB_OZ.iBSMerkmal01 = Nothing
        Me.GB_OZ.iBSMerkmal02 = Nothing
        Me.GB_OZ.Location = New System.Drawing.Point(3, 6)
        Me.GB_OZ.Name = "GB_OZ"
        Me.GB_OZ.Size = New System.Drawing.Size(888, 44)
        Me.GB_OZ.TabIndex = 259
        '
        'LB_OZ
        '
        Me.LB_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_OZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_OZ.iBSMerkmal01 = Nothing
        Me.LB_OZ.iBSMerkmal02 = Nothing
        Me.LB_OZ.Location = New System.Drawing.Point(10, 10)
        Me.LB_OZ.Name = "LB_OZ"
        Me.LB_OZ.Size = New System.Drawing.Size(104, 25)
        Me.LB_OZ.TabIndex = 24
        Me.LB_OZ.Text = "Ordnungszahl"
        Me.LB_OZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(759, 878)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(100, 25)
        Me.F6.TabIndex = 111
        Me.F6.Text = "F6: OZ +"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(859, 878)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(659, 878)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(100, 25)
        Me.F5.TabIndex = 110
        Me.F5.Text = "F5: OZ -"
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_B)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_HT)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(3, 3)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1260, 40)
        Me.GB_PROJEKT.TabIndex = 285
        '
        'iBSForm_Fill_Panel
        '
        Me.iBSForm_Fill_Panel.AutoScroll = True
        Me.iBSForm_Fill_Panel.Controls.Add(Me.Panel1)
        Me.iBSForm_Fill_Panel.Controls.Add(Me.START_GE)
        Me.iBSForm_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.iBSForm_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iBSForm_Fill_Panel.Location = New System.Drawing.Point(0, 49)
        Me.iBSForm_Fill_Panel.Name = "iBSForm_Fill_Panel"
        Me.iBSForm_Fill_Panel.Size = New System.Drawing.Size(1272, 909)
        Me.iBSForm_Fill_Panel.TabIndex = 127
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'KABPO113
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.iBSForm_Fill_Panel)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "KABPO113"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPO113 - Positionen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.iBSForm_Fill_Panel, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ROANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUCK_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SF_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_HT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIBOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRAFIK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRAFIK_GRAD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HLI.ResumeLayout(False)
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.POAUS_Panel.ResumeLayout(False)
        CType(Me.POAUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL2.Panel1.ResumeLayout(False)
        Me.SPLITTER_HL2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL2.ResumeLayout(False)
        CType(Me.GB_PO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PO.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel1.PerformLayout()
        Me.SPLITTER_VRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.ResumeLayout(False)
        CType(Me.B_NN_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.VA_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_KAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NACH_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_PA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_RTF.ResumeLayout(False)
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OZ.ResumeLayout(False)
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.iBSForm_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
