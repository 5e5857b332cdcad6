Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows-Formulardesigner erforderlich.
    'Das Bearbeiten ist mit dem Windows-Formulardesigner möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schrift vergrössern/verkleinern", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die aktuelle 'Wie Vor' Positionsnummer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Festpreis/Ziel-EP", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance197 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'EKTTL
        '
        Appearance140.BackColor = System.Drawing.SystemColors.Window
        Appearance140.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EKTTL.DisplayLayout.Override.ActiveCellAppearance = Appearance140
        Appearance141.BackColor = System.Drawing.SystemColors.Highlight
        Appearance141.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EKTTL.DisplayLayout.Override.ActiveRowAppearance = Appearance141
        Me.EKTTL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EKTTL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance142.BackColor = System.Drawing.SystemColors.Window
        Me.EKTTL.DisplayLayout.Override.CardAreaAppearance = Appearance142
        Appearance143.BorderColor = System.Drawing.Color.Silver
        Appearance143.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EKTTL.DisplayLayout.Override.CellAppearance = Appearance143
        Me.EKTTL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EKTTL.DisplayLayout.Override.CellPadding = 0
        Appearance144.BackColor = System.Drawing.SystemColors.Control
        Appearance144.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance144.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance144.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance144.BorderColor = System.Drawing.SystemColors.Window
        Me.EKTTL.DisplayLayout.Override.GroupByRowAppearance = Appearance144
        Appearance146.TextHAlignAsString = "Left"
        Me.EKTTL.DisplayLayout.Override.HeaderAppearance = Appearance146
        Me.EKTTL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EKTTL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance145.BackColor = System.Drawing.SystemColors.Window
        Appearance145.BorderColor = System.Drawing.Color.Silver
        Me.EKTTL.DisplayLayout.Override.RowAppearance = Appearance145
        Me.EKTTL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance147.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EKTTL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance147
        Me.EKTTL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EKTTL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EKTTL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EKTTL.iBSHilfe_Einsprung = Nothing
        Me.EKTTL.iBSMerkmal01 = Nothing
        Me.EKTTL.iBSMerkmal02 = Nothing
        Me.EKTTL.Location = New System.Drawing.Point(0, 0)
        Me.EKTTL.Name = "EKTTL"
        Me.EKTTL.Size = New System.Drawing.Size(311, 206)
        Me.EKTTL.TabIndex = 310
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(25, 48)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(96, 144)
        Me.DRANZ_PANEL.TabIndex = 7
        Me.DRANZ_PANEL.Visible = False
        '
        'TLEIN
        '
        Appearance148.BackColor = System.Drawing.SystemColors.Window
        Appearance148.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TLEIN.DisplayLayout.Appearance = Appearance148
        Me.TLEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TLEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance149.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance149.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance149.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance149.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEIN.DisplayLayout.GroupByBox.Appearance = Appearance149
        Appearance150.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance150
        Me.TLEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance151.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance151.BackColor2 = System.Drawing.SystemColors.Control
        Appearance151.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance151.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance151
        Me.TLEIN.DisplayLayout.MaxColScrollRegions = 1
        Me.TLEIN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance152.BackColor = System.Drawing.SystemColors.Window
        Appearance152.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TLEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance152
        Appearance153.BackColor = System.Drawing.SystemColors.Highlight
        Appearance153.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TLEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance153
        Me.TLEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TLEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Me.TLEIN.DisplayLayout.Override.CardAreaAppearance = Appearance154
        Appearance159.BorderColor = System.Drawing.Color.Silver
        Appearance159.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TLEIN.DisplayLayout.Override.CellAppearance = Appearance159
        Me.TLEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TLEIN.DisplayLayout.Override.CellPadding = 0
        Appearance160.BackColor = System.Drawing.SystemColors.Control
        Appearance160.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance160.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance160.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance160.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance160
        Appearance161.TextHAlignAsString = "Left"
        Me.TLEIN.DisplayLayout.Override.HeaderAppearance = Appearance161
        Me.TLEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TLEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance162.BackColor = System.Drawing.SystemColors.Window
        Appearance162.BorderColor = System.Drawing.Color.Silver
        Me.TLEIN.DisplayLayout.Override.RowAppearance = Appearance162
        Me.TLEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance163.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TLEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance163
        Me.TLEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TLEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TLEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TLEIN.iBSHilfe_Einsprung = Nothing
        Me.TLEIN.iBSMerkmal01 = Nothing
        Me.TLEIN.iBSMerkmal02 = Nothing
        Me.TLEIN.Location = New System.Drawing.Point(0, 0)
        Me.TLEIN.Name = "TLEIN"
        Me.TLEIN.Size = New System.Drawing.Size(636, 372)
        Me.TLEIN.TabIndex = 6
        '
        'SPLITTER_VLI
        '
        Me.SPLITTER_VLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VLI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VLI.Location = New System.Drawing.Point(2, 2)
        Me.SPLITTER_VLI.Name = "SPLITTER_VLI"
        '
        'SPLITTER_VLI.Panel1
        '
        Me.SPLITTER_VLI.Panel1.Controls.Add(Me.DRANZ)
        Me.SPLITTER_VLI.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VLI.Panel2
        '
        Me.SPLITTER_VLI.Panel2.Controls.Add(Me.SPLITTER_VL2)
        Me.SPLITTER_VLI.Size = New System.Drawing.Size(902, 354)
        Me.SPLITTER_VLI.SplitterDistance = 474
        Me.SPLITTER_VLI.TabIndex = 0
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance164.BackColor = System.Drawing.SystemColors.Window
        Appearance164.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance164
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance165.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance165.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance165.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance165.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance165
        Appearance166.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance166
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance167.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance167.BackColor2 = System.Drawing.SystemColors.Control
        Appearance167.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance167.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance167
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance168.BackColor = System.Drawing.SystemColors.Window
        Appearance168.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance168
        Appearance169.BackColor = System.Drawing.SystemColors.Highlight
        Appearance169.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance169
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance170.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance170
        Appearance155.BorderColor = System.Drawing.Color.Silver
        Appearance155.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance155
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance156.BackColor = System.Drawing.SystemColors.Control
        Appearance156.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance156.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance156.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance156.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance156
        Appearance157.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance157
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance158.BackColor = System.Drawing.SystemColors.Window
        Appearance158.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance158
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance171.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance171
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(83, 68)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(96, 149)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance172.BackColor = System.Drawing.SystemColors.Window
        Appearance172.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance172
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance173.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance173.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance173.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance173.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance173
        Appearance174.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance174
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance175.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance175.BackColor2 = System.Drawing.SystemColors.Control
        Appearance175.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance175.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance175
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance176.BackColor = System.Drawing.SystemColors.Window
        Appearance176.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance176
        Appearance177.BackColor = System.Drawing.SystemColors.Highlight
        Appearance177.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance177
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance178.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance178
        Appearance179.BorderColor = System.Drawing.Color.Silver
        Appearance179.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance179
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance180.BackColor = System.Drawing.SystemColors.Control
        Appearance180.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance180.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance180.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance180.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance180
        Appearance181.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance181
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance182.BackColor = System.Drawing.SystemColors.Window
        Appearance182.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance182
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance183.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance183
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(470, 349)
        Me.OZANZ.TabIndex = 4
        '
        'SPLITTER_VL2
        '
        Me.SPLITTER_VL2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VL2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VL2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VL2.Name = "SPLITTER_VL2"
        '
        'SPLITTER_VL2.Panel1
        '
        Me.SPLITTER_VL2.Panel1.Controls.Add(Me.PVANZ)
        Me.SPLITTER_VL2.Panel1.Controls.Add(Me.RTF_LANG)
        Me.SPLITTER_VL2.Panel1.Controls.Add(Me.B_FONT)
        Me.SPLITTER_VL2.Panel1.Controls.Add(Me.LANG)
        '
        'SPLITTER_VL2.Panel2
        '
        Me.SPLITTER_VL2.Panel2.Controls.Add(Me.GB_01)
        Me.SPLITTER_VL2.Size = New System.Drawing.Size(421, 354)
        Me.SPLITTER_VL2.SplitterDistance = 208
        Me.SPLITTER_VL2.TabIndex = 0
        '
        'PVANZ
        '
        Me.PVANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance184.BackColor = System.Drawing.SystemColors.Window
        Appearance184.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PVANZ.DisplayLayout.Appearance = Appearance184
        Me.PVANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PVANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance185.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance185.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance185.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance185.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.GroupByBox.Appearance = Appearance185
        Appearance186.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance186
        Me.PVANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance187.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance187.BackColor2 = System.Drawing.SystemColors.Control
        Appearance187.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance187.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance187
        Me.PVANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PVANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance188.BackColor = System.Drawing.SystemColors.Window
        Appearance188.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PVANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance188
        Appearance189.BackColor = System.Drawing.SystemColors.Highlight
        Appearance189.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PVANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance189
        Me.PVANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PVANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance190.BackColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.CardAreaAppearance = Appearance190
        Appearance191.BorderColor = System.Drawing.Color.Silver
        Appearance191.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PVANZ.DisplayLayout.Override.CellAppearance = Appearance191
        Me.PVANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PVANZ.DisplayLayout.Override.CellPadding = 0
        Appearance192.BackColor = System.Drawing.SystemColors.Control
        Appearance192.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance192.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance192.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance192.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance192
        Appearance193.TextHAlignAsString = "Left"
        Me.PVANZ.DisplayLayout.Override.HeaderAppearance = Appearance193
        Me.PVANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PVANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance194.BackColor = System.Drawing.SystemColors.Window
        Appearance194.BorderColor = System.Drawing.Color.Silver
        Me.PVANZ.DisplayLayout.Override.RowAppearance = Appearance194
        Me.PVANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance195.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PVANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance195
        Me.PVANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PVANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PVANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PVANZ.iBSHilfe_Einsprung = Nothing
        Me.PVANZ.iBSMerkmal01 = Nothing
        Me.PVANZ.iBSMerkmal02 = Nothing
        Me.PVANZ.Location = New System.Drawing.Point(0, 0)
        Me.PVANZ.Name = "PVANZ"
        Me.PVANZ.Size = New System.Drawing.Size(108, 138)
        Me.PVANZ.TabIndex = 270
        '
        'RTF_LANG
        '
        Me.RTF_LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTF_LANG.Location = New System.Drawing.Point(0, 0)
        Me.RTF_LANG.Name = "RTF_LANG"
        Me.RTF_LANG.ReadOnly = True
        Me.RTF_LANG.Size = New System.Drawing.Size(206, 90)
        Me.RTF_LANG.TabIndex = 295
        Me.RTF_LANG.Text = ""
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(0, 321)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(204, 24)
        Me.B_FONT.TabIndex = 294
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo11.ToolTipText = "Schrift vergrössern/verkleinern"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo11)
        '
        'GB_01
        '
        Me.GB_01.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_01.Controls.Add(Me.WieVorPosition)
        Me.GB_01.Controls.Add(Me.EP_ZIEL)
        Me.GB_01.Controls.Add(Me.PART)
        Me.GB_01.Controls.Add(Me.NOTIZ)
        Me.GB_01.Controls.Add(Me.EPZI_Label)
        Me.GB_01.iBSHilfe_Einsprung = Nothing
        Me.GB_01.iBSMerkmal01 = Nothing
        Me.GB_01.iBSMerkmal02 = Nothing
        Me.GB_01.Location = New System.Drawing.Point(0, 0)
        Me.GB_01.Name = "GB_01"
        Me.GB_01.Size = New System.Drawing.Size(205, 346)
        Me.GB_01.TabIndex = 286
        '
        'WieVorPosition
        '
        Me.WieVorPosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance133.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance133.TextHAlignAsString = "Left"
        Me.WieVorPosition.Appearance = Appearance133
        Me.WieVorPosition.AutoSize = False
        Me.WieVorPosition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WieVorPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WieVorPosition.Location = New System.Drawing.Point(6, 320)
        Me.WieVorPosition.Name = "WieVorPosition"
        Me.WieVorPosition.Size = New System.Drawing.Size(193, 25)
        Me.WieVorPosition.TabIndex = 270
        UltraToolTipInfo12.ToolTipText = "Die aktuelle 'Wie Vor' Positionsnummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.WieVorPosition, UltraToolTipInfo12)
        Me.WieVorPosition.WordWrap = False
        '
        'EP_ZIEL
        '
        Me.EP_ZIEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance134.TextHAlignAsString = "Right"
        Me.EP_ZIEL.Appearance = Appearance134
        Me.EP_ZIEL.AutoSize = False
        Me.EP_ZIEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_ZIEL.Location = New System.Drawing.Point(99, 5)
        Me.EP_ZIEL.Name = "EP_ZIEL"
        Me.EP_ZIEL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EP_ZIEL.Size = New System.Drawing.Size(100, 25)
        Me.EP_ZIEL.TabIndex = 5
        UltraToolTipInfo10.ToolTipText = "Festpreis/Ziel-EP"
        Me.UTOOLTIP.SetUltraToolTip(Me.EP_ZIEL, UltraToolTipInfo10)
        Me.EP_ZIEL.WordWrap = False
        '
        'PART
        '
        Me.PART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance135.BackColor = System.Drawing.SystemColors.Window
        Appearance135.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance135
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance136.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance136.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance136.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance136.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance136
        Appearance137.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance137
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance138.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance138.BackColor2 = System.Drawing.SystemColors.Control
        Appearance138.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance138.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance138
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance139.BackColor = System.Drawing.SystemColors.Window
        Appearance139.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance139
        Appearance196.BackColor = System.Drawing.SystemColors.Highlight
        Appearance196.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance196
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance197.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance197
        Appearance198.BorderColor = System.Drawing.Color.Silver
        Appearance198.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance198
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance199.BackColor = System.Drawing.SystemColors.Control
        Appearance199.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance199.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance199.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance199.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance199
        Appearance200.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance200
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance201.BackColor = System.Drawing.SystemColors.Window
        Appearance201.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance201
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance202.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance202
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(6, 40)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(190, 25)
        Me.PART.TabIndex = 269
        '
        'EPZI_Label
        '
        Me.EPZI_Label.iBSMerkmal01 = Nothing
        Me.EPZI_Label.iBSMerkmal02 = Nothing
        Me.EPZI_Label.Location = New System.Drawing.Point(6, 5)
        Me.EPZI_Label.Name = "EPZI_Label"
        Me.EPZI_Label.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EPZI_Label.Size = New System.Drawing.Size(80, 25)
        Me.EPZI_Label.TabIndex = 267
        Me.EPZI_Label.Text = "Festpreis"
        Me.EPZI_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SPLITTER_HRE
        '
        Me.SPLITTER_HRE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HRE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HRE.Location = New System.Drawing.Point(0, 52)
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HRE.Panel1
        '
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.REANZ)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.TLANZ)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.RLANZ)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.LOANZ)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.MAANZ)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.GEANZ)
        '
        'SPLITTER_HRE.Panel2
        '
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.POANZ)
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.SUANZ)
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.GB_3)
        Me.SPLITTER_HRE.Size = New System.Drawing.Size(346, 730)
        Me.SPLITTER_HRE.SplitterDistance = 470
        Me.SPLITTER_HRE.TabIndex = 4
        '
        'REANZ
        '
        Me.REANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance203.BackColor = System.Drawing.SystemColors.Window
        Appearance203.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.REANZ.DisplayLayout.Appearance = Appearance203
        Me.REANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.REANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance204.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance204.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance204.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance204.BorderColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.GroupByBox.Appearance = Appearance204
        Appearance205.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance205
        Me.REANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance206.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance206.BackColor2 = System.Drawing.SystemColors.Control
        Appearance206.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance206.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance206
        Me.REANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.REANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance207.BackColor = System.Drawing.SystemColors.Window
        Appearance207.ForeColor = System.Drawing.SystemColors.ControlText
        Me.REANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance207
        Appearance208.BackColor = System.Drawing.SystemColors.Highlight
        Appearance208.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.REANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance208
        Me.REANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.REANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance209.BackColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.Override.CardAreaAppearance = Appearance209
        Appearance210.BorderColor = System.Drawing.Color.Silver
        Appearance210.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.REANZ.DisplayLayout.Override.CellAppearance = Appearance210
        Me.REANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.REANZ.DisplayLayout.Override.CellPadding = 0
    End Sub
End Class
