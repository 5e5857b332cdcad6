Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRK300))
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance212 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance213 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance214 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance215 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance216 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance217 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance218 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance219 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance220 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance221 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance222 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance223 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance224 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance225 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance226 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance227 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance231 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance252 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance253 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "Excel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Rechnungen, Auftraggebern... [Keine Eingabe: Es wird alles eingelesen!]", Infragistics.Win.ToolTipImage.Info, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Ist kein Suchbegriff vorhanden, so werden alle Rechnungen/Angebote a" &
        "ngezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance256 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance257 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance258 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance266 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance211.BackColor = System.Drawing.SystemColors.Window
        Appearance211.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance211
        Appearance212.BackColor = System.Drawing.SystemColors.Highlight
        Appearance212.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance212
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance213.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance213
        Appearance214.BorderColor = System.Drawing.Color.Silver
        Appearance214.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance214
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance215.BackColor = System.Drawing.SystemColors.Control
        Appearance215.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance215.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance215.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance215.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance215
        Appearance216.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance216
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance217.BackColor = System.Drawing.SystemColors.Window
        Appearance217.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance217
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance218.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance218
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(0, 0)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(173, 510)
        Me.PRANZ.TabIndex = 823
        '
        'ZBANZ
        '
        Me.ZBANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance219.BackColor = System.Drawing.SystemColors.Window
        Appearance219.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZBANZ.DisplayLayout.Appearance = Appearance219
        Me.ZBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance220.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance220.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance220.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance220.BorderColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.GroupByBox.Appearance = Appearance220
        Appearance221.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance221
        Me.ZBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance222.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance222.BackColor2 = System.Drawing.SystemColors.Control
        Appearance222.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance222.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance222
        Me.ZBANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZBANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance223.BackColor = System.Drawing.SystemColors.Window
        Appearance223.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance223
        Appearance224.BackColor = System.Drawing.SystemColors.Highlight
        Appearance224.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance224
        Me.ZBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance225.BackColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance225
        Appearance226.BorderColor = System.Drawing.Color.Silver
        Appearance226.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZBANZ.DisplayLayout.Override.CellAppearance = Appearance226
        Me.ZBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ZBANZ.DisplayLayout.Override.CellPadding = 0
        Appearance227.BackColor = System.Drawing.SystemColors.Control
        Appearance227.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance227.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance227.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance227.BorderColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance227
        Appearance228.TextHAlignAsString = "Left"
        Me.ZBANZ.DisplayLayout.Override.HeaderAppearance = Appearance228
        Me.ZBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance229.BackColor = System.Drawing.SystemColors.Window
        Appearance229.BorderColor = System.Drawing.Color.Silver
        Me.ZBANZ.DisplayLayout.Override.RowAppearance = Appearance229
        Me.ZBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance230.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance230
        Me.ZBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZBANZ.iBSHilfe_Einsprung = Nothing
        Me.ZBANZ.iBSMerkmal01 = Nothing
        Me.ZBANZ.iBSMerkmal02 = Nothing
        Me.ZBANZ.Location = New System.Drawing.Point(0, 0)
        Me.ZBANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ZBANZ.Name = "ZBANZ"
        Me.ZBANZ.Size = New System.Drawing.Size(173, 510)
        Me.ZBANZ.TabIndex = 822
        '
        'MWANZ
        '
        Me.MWANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance231.BackColor = System.Drawing.SystemColors.Window
        Appearance231.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MWANZ.DisplayLayout.Appearance = Appearance231
        Me.MWANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MWANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance232.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance232.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance232.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance232.BorderColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.GroupByBox.Appearance = Appearance232
        Appearance233.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MWANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance233
        Me.MWANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance234.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance234.BackColor2 = System.Drawing.SystemColors.Control
        Appearance234.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance234.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MWANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance234
        Me.MWANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MWANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance235.BackColor = System.Drawing.SystemColors.Window
        Appearance235.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MWANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance235
        Appearance236.BackColor = System.Drawing.SystemColors.Highlight
        Appearance236.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MWANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance236
        Me.MWANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MWANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance237.BackColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.Override.CardAreaAppearance = Appearance237
        Appearance238.BorderColor = System.Drawing.Color.Silver
        Appearance238.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MWANZ.DisplayLayout.Override.CellAppearance = Appearance238
        Me.MWANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MWANZ.DisplayLayout.Override.CellPadding = 0
        Appearance239.BackColor = System.Drawing.SystemColors.Control
        Appearance239.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance239.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance239.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance239.BorderColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance239
        Appearance240.TextHAlignAsString = "Left"
        Me.MWANZ.DisplayLayout.Override.HeaderAppearance = Appearance240
        Me.MWANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MWANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance241.BackColor = System.Drawing.SystemColors.Window
        Appearance241.BorderColor = System.Drawing.Color.Silver
        Me.MWANZ.DisplayLayout.Override.RowAppearance = Appearance241
        Me.MWANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance242.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MWANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance242
        Me.MWANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MWANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MWANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MWANZ.iBSHilfe_Einsprung = Nothing
        Me.MWANZ.iBSMerkmal01 = Nothing
        Me.MWANZ.iBSMerkmal02 = Nothing
        Me.MWANZ.Location = New System.Drawing.Point(0, 0)
        Me.MWANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MWANZ.Name = "MWANZ"
        Me.MWANZ.Size = New System.Drawing.Size(173, 510)
        Me.MWANZ.TabIndex = 821
        '
        'FIANZ
        '
        Me.FIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance243.BackColor = System.Drawing.SystemColors.Window
        Appearance243.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FIANZ.DisplayLayout.Appearance = Appearance243
        Me.FIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance244.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance244.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance244.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance244.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.GroupByBox.Appearance = Appearance244
        Appearance245.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance245
        Me.FIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance246.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance246.BackColor2 = System.Drawing.SystemColors.Control
        Appearance246.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance246.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance246
        Me.FIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance247.BackColor = System.Drawing.SystemColors.Window
        Appearance247.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance247
        Appearance248.BackColor = System.Drawing.SystemColors.Highlight
        Appearance248.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance248
        Me.FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance249.BackColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance249
        Appearance250.BorderColor = System.Drawing.Color.Silver
        Appearance250.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FIANZ.DisplayLayout.Override.CellAppearance = Appearance250
        Me.FIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance251.BackColor = System.Drawing.SystemColors.Control
        Appearance251.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance251.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance251.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance251.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance251
        Appearance252.TextHAlignAsString = "Left"
        Me.FIANZ.DisplayLayout.Override.HeaderAppearance = Appearance252
        Me.FIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance253.BackColor = System.Drawing.SystemColors.Window
        Appearance253.BorderColor = System.Drawing.Color.Silver
        Me.FIANZ.DisplayLayout.Override.RowAppearance = Appearance253
        Me.FIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance254.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance254
        Me.FIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FIANZ.iBSHilfe_Einsprung = Nothing
        Me.FIANZ.iBSMerkmal01 = Nothing
        Me.FIANZ.iBSMerkmal02 = Nothing
        Me.FIANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FIANZ.Location = New System.Drawing.Point(0, 0)
        Me.FIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FIANZ.Name = "FIANZ"
        Me.FIANZ.Size = New System.Drawing.Size(173, 510)
        Me.FIANZ.TabIndex = 820
        '
        'B_Excel
        '
        Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
        Me.B_Excel.Location = New System.Drawing.Point(389, 517)
        Me.B_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Excel.Name = "B_Excel"
        Me.B_Excel.Size = New System.Drawing.Size(30, 25)
        Me.B_Excel.TabIndex = 818
        UltraToolTipInfo15.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo15.ToolTipTitle = "Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Excel, UltraToolTipInfo15)
        Me.B_Excel.UseVisualStyleBackColor = True
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(-13, 517)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(150, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo16.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo16.ToolTipText = "Suchen nach Rechnungen, Auftraggebern... [Keine Eingabe: Es wird alles eingelesen" &
    "!]"
        UltraToolTipInfo16.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo16)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = CType(resources.GetObject("B_SUCH.Image"), System.Drawing.Image)
        Me.B_SUCH.Location = New System.Drawing.Point(137, 517)
        Me.B_SUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(30, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo17.ToolTipText = "Starten der Suche. Ist kein Suchbegriff vorhanden, so werden alle Rechnungen/Ange" &
    "bote angezeigt."
        UltraToolTipInfo17.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo17)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'RKANZ
        '
        Me.RKANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance255.BackColor = System.Drawing.SystemColors.Window
        Appearance255.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RKANZ.DisplayLayout.Appearance = Appearance255
        Me.RKANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RKANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance256.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance256.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance256.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance256.BorderColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.GroupByBox.Appearance = Appearance256
        Appearance257.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RKANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance257
        Me.RKANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance258.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance258.BackColor2 = System.Drawing.SystemColors.Control
        Appearance258.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance258.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RKANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance258
        Me.RKANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.RKANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance259.BackColor = System.Drawing.SystemColors.Window
        Appearance259.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RKANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance259
        Appearance260.BackColor = System.Drawing.SystemColors.Highlight
        Appearance260.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RKANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance260
        Me.RKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance261.BackColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.Override.CardAreaAppearance = Appearance261
        Appearance262.BorderColor = System.Drawing.Color.Silver
        Appearance262.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RKANZ.DisplayLayout.Override.CellAppearance = Appearance262
        Me.RKANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RKANZ.DisplayLayout.Override.CellPadding = 0
        Appearance263.BackColor = System.Drawing.SystemColors.Control
        Appearance263.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance263.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance263.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance263.BorderColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance263
        Appearance264.TextHAlignAsString = "Left"
        Me.RKANZ.DisplayLayout.Override.HeaderAppearance = Appearance264
        Me.RKANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.RKANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance265.BackColor = System.Drawing.SystemColors.Window
        Appearance265.BorderColor = System.Drawing.Color.Silver
        Me.RKANZ.DisplayLayout.Override.RowAppearance = Appearance265
        Me.RKANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance266.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RKANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance266
        Me.RKANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.RKANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RKANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RKANZ.iBSHilfe_Einsprung = Nothing
        Me.RKANZ.iBSMerkmal01 = Nothing
        Me.RKANZ.iBSMerkmal02 = Nothing
        Me.RKANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RKANZ.Location = New System.Drawing.Point(0, 0)
        Me.RKANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.RKANZ.Name = "RKANZ"
        Me.RKANZ.Size = New System.Drawing.Size(209, 510)
        Me.RKANZ.TabIndex = 287
        UltraToolTipInfo18.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo18.ToolTipTextFormatted = "Wählen Sie die Rechnung/Angebot..."
        Me.UTOOLTIP.SetUltraToolTip(Me.RKANZ, UltraToolTipInfo18)
        '
        'SPLITTER_UVT
        '
        Me.SPLITTER_UVT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_UVT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_UVT.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_UVT.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_UVT.Name = "SPLITTER_UVT"
        '
        'SPLITTER_UVT.Panel1
        '
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_MAIL)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_NAME1)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_NAME4)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_PLZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_NAME3)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_NAME2)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_STR)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_LKZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_ORT)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.PL_ANREDE)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_NAME4)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.RTB)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_PLZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.ZEANZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.UDT_BDA)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.RDANZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_NAME3)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_ANREDE)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_NAME2)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_STR)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_LKZ)
        Me.SPLITTER_UVT.Panel1.Controls.Add(Me.AG_ORT)
        '
        'SPLITTER_UVT.Panel2
        '
        Me.SPLITTER_UVT.Panel2.Controls.Add(Me.SPLITTER_URE)
        Me.SPLITTER_UVT.Size = New System.Drawing.Size(1269, 297)
        Me.SPLITTER_UVT.SplitterDistance = 799
        Me.SPLITTER_UVT.SplitterWidth = 5
        Me.SPLITTER_UVT.TabIndex = 0
        '
        'AG_MAIL
        '
        Me.AG_MAIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_MAIL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_MAIL.iBSAutoSelect = False
        Me.AG_MAIL.iBSFNr = 0
        Me.AG_MAIL.iBSMerkmal01 = Nothing
        Me.AG_MAIL.iBSMerkmal02 = Nothing
        Me.AG_MAIL.iBSPruefStatus = Nothing
        Me.AG_MAIL.iBSSMOD_ok = False
        Me.AG_MAIL.Location = New System.Drawing.Point(763, 23)
        Me.AG_MAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_MAIL.MaxLength = 255
        Me.AG_MAIL.Name = "AG_MAIL"
        Me.AG_MAIL.Size = New System.Drawing.Size(28, 21)
        Me.AG_MAIL.TabIndex = 839
        Me.AG_MAIL.Visible = False
        Me.AG_MAIL.WordWrap = False
        '
        'PL_NAME1
        '
        Me.PL_NAME1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME1.iBSAutoSelect = False
        Me.PL_NAME1.iBSFNr = 0
        Me.PL_NAME1.iBSMerkmal01 = Nothing
        Me.PL_NAME1.iBSMerkmal02 = Nothing
        Me.PL_NAME1.iBSPruefStatus = Nothing
        Me.PL_NAME1.iBSSMOD_ok = False
        Me.PL_NAME1.Location = New System.Drawing.Point(540, 48)
        Me.PL_NAME1.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME1.MaxLength = 40
        Me.PL_NAME1.Name = "PL_NAME1"
        Me.PL_NAME1.Size = New System.Drawing.Size(28, 21)
        Me.PL_NAME1.TabIndex = 838
        Me.PL_NAME1.Visible = False
        Me.PL_NAME1.WordWrap = False
        '
        'PL_NAME4
        '
        Me.PL_NAME4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME4.iBSAutoSelect = False
        Me.PL_NAME4.iBSFNr = 0
        Me.PL_NAME4.iBSMerkmal01 = Nothing
        Me.PL_NAME4.iBSMerkmal02 = Nothing
        Me.PL_NAME4.iBSPruefStatus = Nothing
        Me.PL_NAME4.iBSSMOD_ok = False
        Me.PL_NAME4.Location = New System.Drawing.Point(624, 48)
        Me.PL_NAME4.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME4.MaxLength = 40
        Me.PL_NAME4.Name = "PL_NAME4"
        Me.PL_NAME4.Size = New System.Drawing.Size(28, 21)
        Me.PL_NAME4.TabIndex = 835
        Me.PL_NAME4.Visible = False
        Me.PL_NAME4.WordWrap = False
        '
        'PL_PLZ
        '
        Me.PL_PLZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_PLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PL_PLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_PLZ.iBSAutoSelect = False
        Me.PL_PLZ.iBSFNr = 0
        Me.PL_PLZ.iBSMerkmal01 = Nothing
        Me.PL_PLZ.iBSMerkmal02 = Nothing
        Me.PL_PLZ.iBSPruefStatus = Nothing
        Me.PL_PLZ.iBSSMOD_ok = False
        Me.PL_PLZ.Location = New System.Drawing.Point(708, 48)
        Me.PL_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_PLZ.MaxLength = 5
        Me.PL_PLZ.Name = "PL_PLZ"
        Me.PL_PLZ.Size = New System.Drawing.Size(28, 21)
        Me.PL_PLZ.TabIndex = 837
        Me.PL_PLZ.Visible = False
        Me.PL_PLZ.WordWrap = False
        '
        'PL_NAME3
        '
        Me.PL_NAME3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME3.iBSAutoSelect = False
        Me.PL_NAME3.iBSFNr = 0
        Me.PL_NAME3.iBSMerkmal01 = Nothing
        Me.PL_NAME3.iBSMerkmal02 = Nothing
        Me.PL_NAME3.iBSPruefStatus = Nothing
        Me.PL_NAME3.iBSSMOD_ok = False
        Me.PL_NAME3.Location = New System.Drawing.Point(596, 48)
        Me.PL_NAME3.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME3.MaxLength = 40
        Me.PL_NAME3.Name = "PL_NAME3"
        Me.PL_NAME3.Size = New System.Drawing.Size(28, 21)
        Me.PL_NAME3.TabIndex = 834
        Me.PL_NAME3.Visible = False
        Me.PL_NAME3.WordWrap = False
        '
        'PL_NAME2
        '
        Me.PL_NAME2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME2.iBSAutoSelect = False
        Me.PL_NAME2.iBSFNr = 0
        Me.PL_NAME2.iBSMerkmal01 = Nothing
        Me.PL_NAME2.iBSMerkmal02 = Nothing
        Me.PL_NAME2.iBSPruefStatus = Nothing
        Me.PL_NAME2.iBSSMOD_ok = False
        Me.PL_NAME2.Location = New System.Drawing.Point(568, 48)
        Me.PL_NAME2.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME2.MaxLength = 40
        Me.PL_NAME2.Name = "PL_NAME2"
        Me.PL_NAME2.Size = New System.Drawing.Size(28, 21)
        Me.PL_NAME2.TabIndex = 833
        Me.PL_NAME2.Visible = False
        Me.PL_NAME2.WordWrap = False
        '
        'PL_STR
        '
        Me.PL_STR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_STR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_STR.iBSAutoSelect = False
        Me.PL_STR.iBSFNr = 0
        Me.PL_STR.iBSMerkmal01 = Nothing
        Me.PL_STR.iBSMerkmal02 = Nothing
        Me.PL_STR.iBSPruefStatus = Nothing
        Me.PL_STR.iBSSMOD_ok = False
        Me.PL_STR.Location = New System.Drawing.Point(652, 48)
        Me.PL_STR.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_STR.MaxLength = 40
        Me.PL_STR.Name = "PL_STR"
        Me.PL_STR.Size = New System.Drawing.Size(28, 21)
        Me.PL_STR.TabIndex = 836
        Me.PL_STR.Visible = False
        Me.PL_STR.WordWrap = False
        '
        'PL_LKZ
        '
        Me.PL_LKZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PL_LKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_LKZ.iBSAutoSelect = False
        Me.PL_LKZ.iBSFNr = 0
        Me.PL_LKZ.iBSMerkmal01 = Nothing
        Me.PL_LKZ.iBSMerkmal02 = Nothing
        Me.PL_LKZ.iBSPruefStatus = Nothing
        Me.PL_LKZ.iBSSMOD_ok = False
        Me.PL_LKZ.Location = New System.Drawing.Point(680, 48)
        Me.PL_LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_LKZ.MaxLength = 3
        Me.PL_LKZ.Name = "PL_LKZ"
        Me.PL_LKZ.Size = New System.Drawing.Size(28, 21)
        Me.PL_LKZ.TabIndex = 832
        Me.PL_LKZ.Visible = False
        Me.PL_LKZ.WordWrap = False
        '
        'PL_ORT
        '
        Me.PL_ORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_ORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_ORT.iBSAutoSelect = False
        Me.PL_ORT.iBSFNr = 0
        Me.PL_ORT.iBSMerkmal01 = Nothing
        Me.PL_ORT.iBSMerkmal02 = Nothing
        Me.PL_ORT.iBSPruefStatus = Nothing
        Me.PL_ORT.iBSSMOD_ok = False
        Me.PL_ORT.Location = New System.Drawing.Point(736, 48)
        Me.PL_ORT.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_ORT.MaxLength = 40
        Me.PL_ORT.Name = "PL_ORT"
        Me.PL_ORT.Size = New System.Drawing.Size(28, 21)
        Me.PL_ORT.TabIndex = 831
        Me.PL_ORT.Visible = False
        Me.PL_ORT.WordWrap = False
        '
        'PL_ANREDE
        '
        Me.PL_ANREDE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_ANREDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_ANREDE.iBSAutoSelect = False
        Me.PL_ANREDE.iBSFNr = 0
        Me.PL_ANREDE.iBSMerkmal01 = Nothing
        Me.PL_ANREDE.iBSMerkmal02 = Nothing
        Me.PL_ANREDE.iBSPruefStatus = Nothing
        Me.PL_ANREDE.iBSSMOD_ok = False
        Me.PL_ANREDE.Location = New System.Drawing.Point(512, 48)
        Me.PL_ANREDE.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_ANREDE.MaxLength = 10
        Me.PL_ANREDE.Name = "PL_ANREDE"
        Me.PL_ANREDE.Size = New System.Drawing.Size(28, 21)
        Me.PL_ANREDE.TabIndex = 830
        Me.PL_ANREDE.Visible = False
        Me.PL_ANREDE.WordWrap = False
        '
        'AG_NAME4
        '
        Me.AG_NAME4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME4.iBSAutoSelect = False
        Me.AG_NAME4.iBSFNr = 0
        Me.AG_NAME4.iBSMerkmal01 = Nothing
        Me.AG_NAME4.iBSMerkmal02 = Nothing
        Me.AG_NAME4.iBSPruefStatus = Nothing
        Me.AG_NAME4.iBSSMOD_ok = False
        Me.AG_NAME4.Location = New System.Drawing.Point(623, 23)
        Me.AG_NAME4.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME4.MaxLength = 40
        Me.AG_NAME4.Name = "AG_NAME4"
    End Sub
End Class
