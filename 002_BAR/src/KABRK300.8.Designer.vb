Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRK300))
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wählen Sie die Position", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wählen Sie das Material", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Info, "Rückwärts.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Info, "Vorwärts.", Infragistics.Win.DefaultableBoolean.[Default])
        Appearance130.BackColor = System.Drawing.SystemColors.Control
        Appearance130.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance130.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance130.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance130.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance130
        Appearance131.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance131
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance132
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance133.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance133
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(109, 183)
        Me.OZANZ.TabIndex = 827
        UltraToolTipInfo14.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo14.ToolTipText = "Wählen Sie die Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.OZANZ, UltraToolTipInfo14)
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MAANZ.DisplayLayout.Appearance = Appearance102
        Me.MAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance103.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance103.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance103.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.GroupByBox.Appearance = Appearance103
        Appearance104.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance104
        Me.MAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance105.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance105.BackColor2 = System.Drawing.SystemColors.Control
        Appearance105.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance105
        Me.MAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Appearance106.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance106
        Appearance107.BackColor = System.Drawing.SystemColors.Highlight
        Appearance107.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance107
        Me.MAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance108
        Appearance109.BorderColor = System.Drawing.Color.Silver
        Appearance109.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MAANZ.DisplayLayout.Override.CellAppearance = Appearance109
        Me.MAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.MAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance110.BackColor = System.Drawing.SystemColors.Control
        Appearance110.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance110.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance110.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance110.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance110
        Appearance111.TextHAlignAsString = "Left"
        Me.MAANZ.DisplayLayout.Override.HeaderAppearance = Appearance111
        Me.MAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.BorderColor = System.Drawing.Color.Silver
        Me.MAANZ.DisplayLayout.Override.RowAppearance = Appearance112
        Me.MAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance113.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance113
        Me.MAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MAANZ.iBSHilfe_Einsprung = Nothing
        Me.MAANZ.iBSMerkmal01 = Nothing
        Me.MAANZ.iBSMerkmal02 = Nothing
        Me.MAANZ.Location = New System.Drawing.Point(0, 0)
        Me.MAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MAANZ.Name = "MAANZ"
        Me.MAANZ.Size = New System.Drawing.Size(80, 275)
        Me.MAANZ.TabIndex = 826
        UltraToolTipInfo15.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo15.ToolTipText = "Wählen Sie das Material"
        Me.UTOOLTIP.SetUltraToolTip(Me.MAANZ, UltraToolTipInfo15)
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KZANZ.DisplayLayout.Appearance = Appearance114
        Me.KZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance115.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance115.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance115.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance115.BorderColor = System.Drawing.SystemColors.Window
        Me.KZANZ.DisplayLayout.GroupByBox.Appearance = Appearance115
        Appearance116.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance116
        Me.KZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance117.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance117.BackColor2 = System.Drawing.SystemColors.Control
        Appearance117.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance117.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance117
        Me.KZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance118
        Appearance119.BackColor = System.Drawing.SystemColors.Highlight
        Appearance119.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance119
        Me.KZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Me.KZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance120
        Appearance121.BorderColor = System.Drawing.Color.Silver
        Appearance121.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KZANZ.DisplayLayout.Override.CellAppearance = Appearance121
        Me.KZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.KZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance122.BackColor = System.Drawing.SystemColors.Control
        Appearance122.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance122.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance122.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance122.BorderColor = System.Drawing.SystemColors.Window
        Me.KZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance122
        Appearance123.TextHAlignAsString = "Left"
        Me.KZANZ.DisplayLayout.Override.HeaderAppearance = Appearance123
        Me.KZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BorderColor = System.Drawing.Color.Silver
        Me.KZANZ.DisplayLayout.Override.RowAppearance = Appearance124
        Me.KZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance125.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance125
        Me.KZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KZANZ.iBSHilfe_Einsprung = Nothing
        Me.KZANZ.iBSMerkmal01 = Nothing
        Me.KZANZ.iBSMerkmal02 = Nothing
        Me.KZANZ.Location = New System.Drawing.Point(0, 0)
        Me.KZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KZANZ.Name = "KZANZ"
        Me.KZANZ.Size = New System.Drawing.Size(58, 370)
        Me.KZANZ.TabIndex = 825
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F5.Location = New System.Drawing.Point(425, 857)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(140, 25)
        Me.F5.TabIndex = 306
        Me.F5.Text = "F5 (˄): Rechnung -"
        UltraToolTipInfo16.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo16.ToolTipText = "Den vorigen Datensatz anzeigen."
        UltraToolTipInfo16.ToolTipTitle = "Rückwärts."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo16)
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F6.Location = New System.Drawing.Point(565, 857)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(140, 25)
        Me.F6.TabIndex = 307
        Me.F6.Text = "F6 (˅): Rechnung +"
        UltraToolTipInfo17.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo17.ToolTipText = "Den nächsten Datensatz anzeigen."
        UltraToolTipInfo17.ToolTipTitle = "Vorwärts."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo17)
        Me.UTOOLTIP.ContainingControl = Me
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'KABRK300
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABRK300"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABRK300 - Allgemeinfaktura"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip2, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BABZUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEWERK_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NACHLASS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        Me.SPLITTER_OVT.Panel1.ResumeLayout(False)
        Me.SPLITTER_OVT.Panel1.PerformLayout()
        Me.SPLITTER_OVT.Panel2.ResumeLayout(False)
        Me.SPLITTER_OVT.Panel2.PerformLayout()
        CType(Me.SPLITTER_OVT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_OVT.ResumeLayout(False)
        CType(Me.ANLAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEZAHLT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEZAHLT_AM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKT_E_MAIL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_MKZ.ResumeLayout(False)
        CType(Me.WE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UD_RD_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BRIEFBOGEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B_ERW_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RDATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KATALOG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KATALOG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ELKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USTNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ART_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AZNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_RNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ART.ResumeLayout(False)
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_TYP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIBOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KSANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FSANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KTANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RKANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_UVT.Panel1.ResumeLayout(False)
        Me.SPLITTER_UVT.Panel1.PerformLayout()
        Me.SPLITTER_UVT.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_UVT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_UVT.ResumeLayout(False)
        CType(Me.AG_MAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_ANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UDT_BDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RDANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_URE.Panel1.ResumeLayout(False)
        Me.SPLITTER_URE.Panel1.PerformLayout()
        Me.SPLITTER_URE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_URE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_URE.ResumeLayout(False)
        CType(Me.RD_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_XR.ResumeLayout(False)
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox4.ResumeLayout(False)
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragvom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Leitlinien_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EINZEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EINZEL.ResumeLayout(False)
        CType(Me.KT_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AR_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AR_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_REBU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_REBU.ResumeLayout(False)
        CType(Me.REBU_ZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REBU_BT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REBU_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REBU_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REBU_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
