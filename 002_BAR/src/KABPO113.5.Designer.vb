Imports Infragistics.Win
Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance183 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance188 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance189 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance193 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance194 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance195 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance197 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'FIANZ
        '
        Me.FIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FIANZ.iBSHilfe_Einsprung = Nothing
        Me.FIANZ.iBSMerkmal01 = Nothing
        Me.FIANZ.iBSMerkmal02 = Nothing
        Me.FIANZ.Location = New System.Drawing.Point(215, 273)
        Me.FIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FIANZ.Name = "FIANZ"
        Me.FIANZ.Size = New System.Drawing.Size(105, 130)
        Me.FIANZ.TabIndex = 851
        Me.FIANZ.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance143.BackColor = System.Drawing.SystemColors.Window
        Appearance143.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance143
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance144.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance144.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance144.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance144.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance144
        Appearance145.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance145
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance146.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance146.BackColor2 = System.Drawing.SystemColors.Control
        Appearance146.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance146.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance146
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance147.BackColor = System.Drawing.SystemColors.Window
        Appearance147.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance147
        Appearance148.BackColor = System.Drawing.SystemColors.Highlight
        Appearance148.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance148
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance149.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance149
        Appearance150.BorderColor = System.Drawing.Color.Silver
        Appearance150.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance150
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance151.BackColor = System.Drawing.SystemColors.Control
        Appearance151.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance151.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance151.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance151.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance151
        Appearance152.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance152
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance153.BackColor = System.Drawing.SystemColors.Window
        Appearance153.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance153
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance154.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance154
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(71, 341)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(74, 81)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'POAUS_Panel
        '
        Me.POAUS_Panel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.POAUS_Panel.Controls.Add(Me.POAUS)
        Me.POAUS_Panel.Location = New System.Drawing.Point(172, 106)
        Me.POAUS_Panel.Name = "POAUS_Panel"
        Me.POAUS_Panel.Size = New System.Drawing.Size(165, 163)
        Me.POAUS_Panel.TabIndex = 312
        Me.POAUS_Panel.Visible = False
        '
        'POAUS
        '
        Me.POAUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance155.BackColor = System.Drawing.SystemColors.Window
        Appearance155.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.POAUS.DisplayLayout.Appearance = Appearance155
        Me.POAUS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.POAUS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance156.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance156.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance156.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance156.BorderColor = System.Drawing.SystemColors.Window
        Me.POAUS.DisplayLayout.GroupByBox.Appearance = Appearance156
        Appearance157.ForeColor = System.Drawing.SystemColors.GrayText
        Me.POAUS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance157
        Me.POAUS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance158.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance158.BackColor2 = System.Drawing.SystemColors.Control
        Appearance158.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance158.ForeColor = System.Drawing.SystemColors.GrayText
        Me.POAUS.DisplayLayout.GroupByBox.PromptAppearance = Appearance158
        Me.POAUS.DisplayLayout.MaxColScrollRegions = 1
        Me.POAUS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance159.BackColor = System.Drawing.SystemColors.Window
        Appearance159.ForeColor = System.Drawing.SystemColors.ControlText
        Me.POAUS.DisplayLayout.Override.ActiveCellAppearance = Appearance159
        Appearance160.BackColor = System.Drawing.SystemColors.Highlight
        Appearance160.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.POAUS.DisplayLayout.Override.ActiveRowAppearance = Appearance160
        Me.POAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.POAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Me.POAUS.DisplayLayout.Override.CardAreaAppearance = Appearance161
        Appearance162.BorderColor = System.Drawing.Color.Silver
        Appearance162.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.POAUS.DisplayLayout.Override.CellAppearance = Appearance162
        Me.POAUS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.POAUS.DisplayLayout.Override.CellPadding = 0
        Appearance163.BackColor = System.Drawing.SystemColors.Control
        Appearance163.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance163.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance163.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance163.BorderColor = System.Drawing.SystemColors.Window
        Me.POAUS.DisplayLayout.Override.GroupByRowAppearance = Appearance163
        Appearance164.TextHAlignAsString = "Left"
        Me.POAUS.DisplayLayout.Override.HeaderAppearance = Appearance164
        Me.POAUS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.POAUS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance165.BackColor = System.Drawing.SystemColors.Window
        Appearance165.BorderColor = System.Drawing.Color.Silver
        Me.POAUS.DisplayLayout.Override.RowAppearance = Appearance165
        Me.POAUS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance166.BackColor = System.Drawing.SystemColors.ControlLight
        Me.POAUS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance166
        Me.POAUS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.POAUS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.POAUS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.POAUS.iBSHilfe_Einsprung = Nothing
        Me.POAUS.iBSMerkmal01 = Nothing
        Me.POAUS.iBSMerkmal02 = Nothing
        Me.POAUS.Location = New System.Drawing.Point(0, 0)
        Me.POAUS.Name = "POAUS"
        Me.POAUS.Size = New System.Drawing.Size(165, 158)
        Me.POAUS.TabIndex = 309
        Me.POAUS.Visible = False
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(198, 424)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(89, 91)
        Me.DRANZ_PANEL.TabIndex = 850
        Me.DRANZ_PANEL.Visible = False
        '
        'OZANZ
        '
        Appearance167.BackColor = System.Drawing.SystemColors.Window
        Appearance167.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance167
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance168.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance168.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance168.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance168.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance168
        Appearance169.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance169
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance170.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance170.BackColor2 = System.Drawing.SystemColors.Control
        Appearance170.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance170.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance170
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance171.BackColor = System.Drawing.SystemColors.Window
        Appearance171.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance171
        Appearance172.BackColor = System.Drawing.SystemColors.Highlight
        Appearance172.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance172
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance173.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance173
        Appearance174.BorderColor = System.Drawing.Color.Silver
        Appearance174.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance174
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance175.BackColor = System.Drawing.SystemColors.Control
        Appearance175.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance175.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance175.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance175.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance175
        Appearance176.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance176
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance177.BackColor = System.Drawing.SystemColors.Window
        Appearance177.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance177
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance178.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance178
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(167, 313)
        Me.OZANZ.TabIndex = 5
        '
        'SPLITTER_HL2
        '
        Me.SPLITTER_HL2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HL2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HL2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HL2.Name = "SPLITTER_HL2"
        Me.SPLITTER_HL2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HL2.Panel1
        '
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.ROANZ)
        '
        'SPLITTER_HL2.Panel2
        '
        Me.SPLITTER_HL2.Panel2.Controls.Add(Me.REANZ)
        Me.SPLITTER_HL2.Size = New System.Drawing.Size(353, 268)
        Me.SPLITTER_HL2.SplitterDistance = 161
        Me.SPLITTER_HL2.TabIndex = 0
        '
        'GB_PO
        '
        Me.GB_PO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_PO.Controls.Add(Me.SPLITTER_VRE)
        Me.GB_PO.iBSHilfe_Einsprung = Nothing
        Me.GB_PO.iBSMerkmal01 = Nothing
        Me.GB_PO.iBSMerkmal02 = Nothing
        Me.GB_PO.Location = New System.Drawing.Point(3, 57)
        Me.GB_PO.Name = "GB_PO"
        Me.GB_PO.Size = New System.Drawing.Size(889, 762)
        Me.GB_PO.TabIndex = 258
        '
        'SPLITTER_VRE
        '
        Me.SPLITTER_VRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VRE.Location = New System.Drawing.Point(3, 3)
        Me.SPLITTER_VRE.Name = "SPLITTER_VRE"
        '
        'SPLITTER_VRE.Panel1
        '
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.GRAFIK_GRAD)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.B_GRAFIK)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.GRAFIK)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LB_Grafik)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_ZFREI)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LB_PA)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.DD_PAneu)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.B_NN_INFO)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_ZWISU)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_KZLT)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_FETT)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LFNR)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LB_SF_MENGE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.SF_MENGE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.TXANZ)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_MAS_AUS)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.GroupBox3)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.GroupBox1)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.MW_AUS)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.DD_GR)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.GRUPPE_Label)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.DRUCK_OZ)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.NEUE_SEITE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.VA_MENGE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.VA_MENGE_Label)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.KZ_ZUSCHLAG)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.PROZENT)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.IBSLabel5)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_EFB)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_FAK)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_Fak_Label)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_ZIEL)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_ZIEL_Label)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.CB_BIE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_KAL)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.EP_KAL_Label)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.NOTIZ)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.DD_GW)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.IBSLabel10)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.NACH_NR)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.IBSLabel8)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.B_FONT)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.H_TEXT)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.H_ME)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.DD_PA)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LV_MENGE)
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.LB_LV_Menge)
        '
        'SPLITTER_VRE.Panel2
        '
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.PANEL_RTF)
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.H_LANG)
        Me.SPLITTER_VRE.Size = New System.Drawing.Size(883, 756)
        Me.SPLITTER_VRE.SplitterDistance = 498
        Me.SPLITTER_VRE.TabIndex = 0
        Me.SPLITTER_VRE.TabStop = False
        '
        'LB_Grafik
        '
        Me.LB_Grafik.iBSMerkmal01 = Nothing
        Me.LB_Grafik.iBSMerkmal02 = Nothing
        Me.LB_Grafik.Location = New System.Drawing.Point(10, 511)
        Me.LB_Grafik.Name = "LB_Grafik"
        Me.LB_Grafik.Size = New System.Drawing.Size(90, 25)
        Me.LB_Grafik.TabIndex = 865
        Me.LB_Grafik.Text = "Grafik"
        Me.LB_Grafik.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_PA
        '
        Me.LB_PA.iBSMerkmal01 = Nothing
        Me.LB_PA.iBSMerkmal02 = Nothing
        Me.LB_PA.Location = New System.Drawing.Point(10, 235)
        Me.LB_PA.Name = "LB_PA"
        Me.LB_PA.Size = New System.Drawing.Size(96, 22)
        Me.LB_PA.TabIndex = 861
        Me.LB_PA.Text = "Positionsart"
        '
        'B_NN_INFO
        '
        Appearance179.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.B_NN_INFO.Appearance = Appearance179
        Me.B_NN_INFO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.B_NN_INFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_NN_INFO.iBSAutoSelect = False
        Me.B_NN_INFO.iBSFNr = 0
        Me.B_NN_INFO.iBSMerkmal01 = Nothing
        Me.B_NN_INFO.iBSMerkmal02 = Nothing
        Me.B_NN_INFO.iBSPruefStatus = Nothing
        Me.B_NN_INFO.iBSSMOD_ok = False
        Me.B_NN_INFO.Location = New System.Drawing.Point(274, 396)
        Me.B_NN_INFO.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NN_INFO.MaxLength = 255
        Me.B_NN_INFO.Multiline = True
        Me.B_NN_INFO.Name = "B_NN_INFO"
        Me.B_NN_INFO.ReadOnly = True
        Me.B_NN_INFO.Size = New System.Drawing.Size(26, 24)
        Me.B_NN_INFO.TabIndex = 860
        Me.B_NN_INFO.Visible = False
        '
        'LB_SF_MENGE
        '
        Me.LB_SF_MENGE.iBSMerkmal01 = Nothing
        Me.LB_SF_MENGE.iBSMerkmal02 = Nothing
        Me.LB_SF_MENGE.Location = New System.Drawing.Point(240, 330)
        Me.LB_SF_MENGE.Name = "LB_SF_MENGE"
        Me.LB_SF_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.LB_SF_MENGE.TabIndex = 856
        Me.LB_SF_MENGE.Text = "Fakturamenge"
        Me.LB_SF_MENGE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TXANZ
        '
        Me.TXANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance180.BackColor = System.Drawing.SystemColors.Window
        Appearance180.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TXANZ.DisplayLayout.Appearance = Appearance180
        Me.TXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance181.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance181.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance181.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance181.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.GroupByBox.Appearance = Appearance181
        Appearance182.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance182
        Me.TXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance183.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance183.BackColor2 = System.Drawing.SystemColors.Control
        Appearance183.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance183.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance183
        Me.TXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.TXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance184.BackColor = System.Drawing.SystemColors.Window
        Appearance184.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance184
        Appearance185.BackColor = System.Drawing.SystemColors.Highlight
        Appearance185.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance185
        Me.TXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance186.BackColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance186
        Appearance187.BorderColor = System.Drawing.Color.Silver
        Appearance187.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TXANZ.DisplayLayout.Override.CellAppearance = Appearance187
        Me.TXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance188.BackColor = System.Drawing.SystemColors.Control
        Appearance188.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance188.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance188.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance188.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance188
        Appearance189.TextHAlignAsString = "Left"
        Me.TXANZ.DisplayLayout.Override.HeaderAppearance = Appearance189
        Me.TXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance190.BackColor = System.Drawing.SystemColors.Window
        Appearance190.BorderColor = System.Drawing.Color.Silver
        Me.TXANZ.DisplayLayout.Override.RowAppearance = Appearance190
        Me.TXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance191.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance191
        Me.TXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TXANZ.iBSHilfe_Einsprung = Nothing
        Me.TXANZ.iBSMerkmal01 = Nothing
        Me.TXANZ.iBSMerkmal02 = Nothing
        Me.TXANZ.Location = New System.Drawing.Point(93, 101)
        Me.TXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TXANZ.Name = "TXANZ"
        Me.TXANZ.Size = New System.Drawing.Size(181, 112)
        Me.TXANZ.TabIndex = 854
        Me.TXANZ.Text = "IBSuGrid1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 548)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(492, 3)
        Me.GroupBox3.TabIndex = 852
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(492, 3)
        Me.GroupBox4.TabIndex = 852
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 295)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(492, 3)
        Me.GroupBox1.TabIndex = 851
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(492, 3)
        Me.GroupBox2.TabIndex = 852
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'VA_MENGE
        '
        Me.VA_MENGE.AutoSize = False
        Me.VA_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VA_MENGE.iBSAutoSelect = True
        Me.VA_MENGE.iBSFNr = 0
        Me.VA_MENGE.iBSMerkmal01 = Nothing
        Me.VA_MENGE.iBSMerkmal02 = Nothing
        Me.VA_MENGE.iBSPruefStatus = Nothing
        Me.VA_MENGE.iBSSMOD_ok = False
        Me.VA_MENGE.Location = New System.Drawing.Point(120, 422)
        Me.VA_MENGE.MaskInput = "-nnn,nnn,nnn.nnn"
        Me.VA_MENGE.Name = "VA_MENGE"
        Me.VA_MENGE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.VA_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.VA_MENGE.TabIndex = 19
        Me.VA_MENGE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'EP_Fak_Label
        '
        Me.EP_Fak_Label.iBSMerkmal01 = Nothing
        Me.EP_Fak_Label.iBSMerkmal02 = Nothing
        Me.EP_Fak_Label.Location = New System.Drawing.Point(10, 356)
        Me.EP_Fak_Label.Name = "EP_Fak_Label"
        Me.EP_Fak_Label.Size = New System.Drawing.Size(90, 25)
        Me.EP_Fak_Label.TabIndex = 836
        Me.EP_Fak_Label.Text = "EP Faktura €"
        Me.EP_Fak_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EP_ZIEL_Label
        '
        Me.EP_ZIEL_Label.iBSMerkmal01 = Nothing
        Me.EP_ZIEL_Label.iBSMerkmal02 = Nothing
        Me.EP_ZIEL_Label.Location = New System.Drawing.Point(10, 330)
        Me.EP_ZIEL_Label.Name = "EP_ZIEL_Label"
        Me.EP_ZIEL_Label.Size = New System.Drawing.Size(65, 25)
        Me.EP_ZIEL_Label.TabIndex = 834
        Me.EP_ZIEL_Label.Text = "Ziel EP €"
        Me.EP_ZIEL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EP_KAL
        '
        Me.EP_KAL.AutoSize = False
        Me.EP_KAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_KAL.iBSAutoSelect = True
        Me.EP_KAL.iBSFNr = 0
        Me.EP_KAL.iBSMerkmal01 = Nothing
        Me.EP_KAL.iBSMerkmal02 = Nothing
        Me.EP_KAL.iBSPruefStatus = Nothing
        Me.EP_KAL.iBSSMOD_ok = False
        Me.EP_KAL.Location = New System.Drawing.Point(120, 304)
        Me.EP_KAL.MaskInput = "-nnn,nnn,nnn.nn"
        Me.EP_KAL.Name = "EP_KAL"
        Me.EP_KAL.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.EP_KAL.Size = New System.Drawing.Size(120, 25)
        Me.EP_KAL.TabIndex = 222
        Me.EP_KAL.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'EP_KAL_Label
        '
        Me.EP_KAL_Label.iBSMerkmal01 = Nothing
        Me.EP_KAL_Label.iBSMerkmal02 = Nothing
        Me.EP_KAL_Label.Location = New System.Drawing.Point(10, 304)
        Me.EP_KAL_Label.Name = "EP_KAL_Label"
        Me.EP_KAL_Label.Size = New System.Drawing.Size(100, 25)
        Me.EP_KAL_Label.TabIndex = 831
        Me.EP_KAL_Label.Text = "EP Kalkuliert €"
        Me.EP_KAL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(284, 263)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel10.TabIndex = 827
        Me.IBSLabel10.Text = "Gewerk"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NACH_NR
        '
        Me.NACH_NR.AutoSize = False
        Me.NACH_NR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NACH_NR.iBSAutoSelect = True
        Me.NACH_NR.iBSFNr = 0
        Me.NACH_NR.iBSMerkmal01 = Nothing
        Me.NACH_NR.iBSMerkmal02 = Nothing
        Me.NACH_NR.iBSPruefStatus = Nothing
        Me.NACH_NR.iBSSMOD_ok = False
        Me.NACH_NR.Location = New System.Drawing.Point(120, 264)
        Me.NACH_NR.MaskInput = "nnn"
        Me.NACH_NR.MaxValue = 999
        Me.NACH_NR.MinValue = 0
        Me.NACH_NR.Name = "NACH_NR"
        Me.NACH_NR.Size = New System.Drawing.Size(50, 24)
        Me.NACH_NR.TabIndex = 14
        Me.NACH_NR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Appearance192.BackColor = System.Drawing.SystemColors.Window
        Appearance192.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_ME.DisplayLayout.Appearance = Appearance192
        Me.H_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance193.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance193.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance193.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance193.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.GroupByBox.Appearance = Appearance193
        Appearance194.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance194
        Me.H_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance195.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance195.BackColor2 = System.Drawing.SystemColors.Control
        Appearance195.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance195.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance195
        Me.H_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.H_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance196.BackColor = System.Drawing.SystemColors.Window
        Appearance196.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance196
        Appearance197.BackColor = System.Drawing.SystemColors.Highlight
        Appearance197.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance197
        Me.H_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance198.BackColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.CardAreaAppearance = Appearance198
        Appearance199.BorderColor = System.Drawing.Color.Silver
        Appearance199.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_ME.DisplayLayout.Override.CellAppearance = Appearance199
        Me.H_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_ME.DisplayLayout.Override.CellPadding = 0
        Appearance200.BackColor = System.Drawing.SystemColors.Control
        Appearance200.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance200.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance200.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance200.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance200
        Appearance201.TextHAlignAsString = "Left"
        Me.H_ME.DisplayLayout.Override.HeaderAppearance = Appearance201
        Me.H_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance202.BackColor = System.Drawing.SystemColors.Window
        Appearance202.BorderColor = System.Drawing.Color.Silver
        Me.H_ME.DisplayLayout.Override.RowAppearance = Appearance202
        Me.H_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance203.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance203
        Me.H_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    End Sub

End Class
