Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance104.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.GroupByBox.Appearance = Appearance104
        Appearance107.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MWANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance107
        Me.MWANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance129.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance129.BackColor2 = System.Drawing.SystemColors.Control
        Appearance129.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance129.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MWANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance129
        Me.MWANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MWANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MWANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MWANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.MWANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MWANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MWANZ.DisplayLayout.Override.CellAppearance = Appearance34
        Me.MWANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.MWANZ.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.MWANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.MWANZ.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.MWANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MWANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.MWANZ.DisplayLayout.Override.RowAppearance = Appearance37
        Me.MWANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MWANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.MWANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MWANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MWANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MWANZ.iBSHilfe_Einsprung = Nothing
        Me.MWANZ.iBSMerkmal01 = Nothing
        Me.MWANZ.iBSMerkmal02 = Nothing
        Me.MWANZ.Location = New System.Drawing.Point(0, 0)
        Me.MWANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MWANZ.Name = "MWANZ"
        Me.MWANZ.Size = New System.Drawing.Size(211, 365)
        Me.MWANZ.TabIndex = 820
        Me.MWANZ.Text = "IBSuGrid1"
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.WGANZ.DisplayLayout.Appearance = Appearance39
        Me.WGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.WGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.WGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.WGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.WGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance2.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.WGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance2
        Me.WGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.WGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.WGANZ.DisplayLayout.Override.CellAppearance = Appearance3
        Me.WGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.WGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance5.TextHAlignAsString = "Left"
        Me.WGANZ.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.WGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.WGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.WGANZ.DisplayLayout.Override.RowAppearance = Appearance6
        Me.WGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.WGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.WGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.WGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.WGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.WGANZ.iBSHilfe_Einsprung = Nothing
        Me.WGANZ.iBSMerkmal01 = Nothing
        Me.WGANZ.iBSMerkmal02 = Nothing
        Me.WGANZ.Location = New System.Drawing.Point(0, 0)
        Me.WGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.WGANZ.Name = "WGANZ"
        Me.WGANZ.Size = New System.Drawing.Size(93, 492)
        Me.WGANZ.TabIndex = 819
        Me.WGANZ.Text = "IBSuGrid1"
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance44
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance16
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance19
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(168, 429)
        Me.KAANZ.TabIndex = 818
        Me.KAANZ.Text = "IBSuGrid1"
        Me.MAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MAANZ.DisplayLayout.Appearance = Appearance21
        Me.MAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance64
        Me.MAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance65.BackColor2 = System.Drawing.SystemColors.Control
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance65
        Me.MAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance66
        Appearance67.BackColor = System.Drawing.SystemColors.Highlight
        Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance67
        Me.MAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance68
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MAANZ.DisplayLayout.Override.CellAppearance = Appearance69
        Me.MAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.MAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance70.BackColor = System.Drawing.SystemColors.Control
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance70
        Appearance71.TextHAlignAsString = "Left"
        Me.MAANZ.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.MAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Me.MAANZ.DisplayLayout.Override.RowAppearance = Appearance72
        Me.MAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.MAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MAANZ.iBSHilfe_Einsprung = Nothing
        Me.MAANZ.iBSMerkmal01 = Nothing
        Me.MAANZ.iBSMerkmal02 = Nothing
        Me.MAANZ.Location = New System.Drawing.Point(0, 0)
        Me.MAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MAANZ.Name = "MAANZ"
        Me.MAANZ.Size = New System.Drawing.Size(54, 558)
        Me.MAANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.KPREIS_FRM)
        Me.GB_ALG.Controls.Add(Me.LB_FRM)
        Me.GB_ALG.Controls.Add(Me.PANEL_VOR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.RB_10)
        Me.GB_ALG.Controls.Add(Me.RB_100)
        Me.GB_ALG.Controls.Add(Me.RB_1000)
        Me.GB_ALG.Controls.Add(Me.RB_1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel1)
        Me.GB_ALG.Controls.Add(Me.KPREIS_ALT)
        Me.GB_ALG.Controls.Add(Me.H_ME)
        Me.GB_ALG.Controls.Add(Me.DD_KAT)
        Me.GB_ALG.Controls.Add(Me.B_UST)
        Me.GB_ALG.Controls.Add(Me.UST)
        Me.GB_ALG.Controls.Add(Me.B_EXCEL)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.SUEIN_ALT)
        Me.GB_ALG.Controls.Add(Me.B_SUCH)
        Me.GB_ALG.Controls.Add(Me.B_WG)
        Me.GB_ALG.Controls.Add(Me.WG)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.B_KA)
        Me.GB_ALG.Controls.Add(Me.KA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.SACH_KTO)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.KOST)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.ELKO)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.SAKO)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.Druck_Label)
        Me.GB_ALG.Controls.Add(Me.KPREIS_VOM)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.KPREIS_NEU)
        Me.GB_ALG.Controls.Add(Me.RAB_DM)
        Me.GB_ALG.Controls.Add(Me.RAB_PRO)
        Me.GB_ALG.Controls.Add(Me.KPREIS)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.SAKO_Label)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.KOM)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.KBEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(624, 501)
        Me.GB_ALG.TabIndex = 291
        '
        'KPREIS_FRM
        '
        Me.KPREIS_FRM.AutoSize = False
        Me.KPREIS_FRM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPREIS_FRM.iBSAutoSelect = True
        Me.KPREIS_FRM.iBSFNr = 0
        Me.KPREIS_FRM.iBSMerkmal01 = Nothing
        Me.KPREIS_FRM.iBSMerkmal02 = Nothing
        Me.KPREIS_FRM.iBSPruefStatus = Nothing
        Me.KPREIS_FRM.iBSSMOD_ok = False
        Me.KPREIS_FRM.Location = New System.Drawing.Point(141, 384)
        Me.KPREIS_FRM.MaskInput = "-nnn,nnn,nnn.nn"
        Me.KPREIS_FRM.Name = "KPREIS_FRM"
        Me.KPREIS_FRM.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KPREIS_FRM.Size = New System.Drawing.Size(120, 25)
        Me.KPREIS_FRM.TabIndex = 17
        Me.KPREIS_FRM.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo16.ToolTipTextFormatted = "Betrag in Fremdwährung ($, PLN {=Polnische Zlothy},...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.KPREIS_FRM, UltraToolTipInfo16)
        '
        'LB_FRM
        '
        Me.LB_FRM.iBSMerkmal01 = Nothing
        Me.LB_FRM.iBSMerkmal02 = Nothing
        Me.LB_FRM.Location = New System.Drawing.Point(9, 384)
        Me.LB_FRM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_FRM.Name = "LB_FRM"
        Me.LB_FRM.Size = New System.Drawing.Size(129, 25)
        Me.LB_FRM.TabIndex = 827
        Me.LB_FRM.Text = "Fremdwährung"
        Me.LB_FRM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PANEL_VOR
        '
        Me.PANEL_VOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PANEL_VOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PANEL_VOR.Controls.Add(Me.GB_VOR)
        Me.PANEL_VOR.Location = New System.Drawing.Point(0, 258)
        Me.PANEL_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_VOR.Name = "PANEL_VOR"
        Me.PANEL_VOR.Size = New System.Drawing.Size(602, 245)
        Me.PANEL_VOR.TabIndex = 825
        Me.PANEL_VOR.Visible = False
        '
        'GB_VOR
        '
        Me.GB_VOR.Controls.Add(Me.DD_KA)
        Me.GB_VOR.Controls.Add(Me.IBSLabel17)
        Me.GB_VOR.Controls.Add(Me.IBSLabel3)
        Me.GB_VOR.Controls.Add(Me.DD_DRU)
        Me.GB_VOR.Controls.Add(Me.DD_DV)
        Me.GB_VOR.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_VOR.Controls.Add(Me.IBSLabel7)
        Me.GB_VOR.Controls.Add(Me.CB_VOR)
        Me.GB_VOR.Controls.Add(Me.CB_DRD)
        Me.GB_VOR.Controls.Add(Me.CB_PDF)
        Me.GB_VOR.Controls.Add(Me.GroupBox1)
        Me.GB_VOR.Controls.Add(Me.LB_BIS)
        Me.GB_VOR.Controls.Add(Me.MA_BIS)
        Me.GB_VOR.Controls.Add(Me.IBSLabel15)
        Me.GB_VOR.Controls.Add(Me.LB_VON)
        Me.GB_VOR.Controls.Add(Me.MA_VON)
        Me.GB_VOR.Controls.Add(Me.OZ_Label)
        Me.GB_VOR.Controls.Add(Me.B_AB)
        Me.GB_VOR.Controls.Add(Me.B_OK)
        Me.GB_VOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_VOR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GB_VOR.Location = New System.Drawing.Point(0, 0)
        Me.GB_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Name = "GB_VOR"
        Me.GB_VOR.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Size = New System.Drawing.Size(600, 243)
        Me.GB_VOR.TabIndex = 0
        Me.GB_VOR.TabStop = False
        '
        'DD_KA
        '
        Me.DD_KA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KA.AutoSize = False
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance74
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance75.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance75
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance76
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance77.BackColor2 = System.Drawing.SystemColors.Control
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance77
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance78
        Appearance79.BackColor = System.Drawing.SystemColors.Highlight
        Appearance79.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance79
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance80
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Appearance81.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance81
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance82.BackColor = System.Drawing.SystemColors.Control
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance82
        Appearance83.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance83
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance84
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance85.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance85
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(107, 69)
        Me.DD_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(469, 25)
        Me.DD_KA.TabIndex = 558
        UltraToolTipInfo10.ToolTipTextFormatted = "Es werden nur die Materialdaten der gewählten Kostenart gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo10)
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(7, 69)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel17.TabIndex = 557
        Me.IBSLabel17.Text = "Nur Kostenart"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(259, 150)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel3.TabIndex = 490
        Me.IBSLabel3.Text = "Drucker"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(259, 177)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(310, 21)
        Me.DD_DRU.TabIndex = 489
        UltraToolTipInfo1.ToolTipTextFormatted = "Bei der direkten Druckausgabe [--&gt;Drucker] kann hier der gewüschte Drucker gew" & _
    "ählt werden."
        UltraToolTipInfo1.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo1)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance86.BackColor = System.Drawing.SystemColors.Window
        Appearance86.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance86
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance87.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance87
        Appearance88.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance88
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance89.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance89.BackColor2 = System.Drawing.SystemColors.Control
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance89.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance89
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance90.BackColor = System.Drawing.SystemColors.Window
        Appearance90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance90
        Appearance91.BackColor = System.Drawing.SystemColors.Highlight
        Appearance91.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance91
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance92
        Appearance93.BorderColor = System.Drawing.Color.Silver
        Appearance93.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance93
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance94.BackColor = System.Drawing.SystemColors.Control
        Appearance94.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance94.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance94.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance94
        Appearance95.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance95
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance96
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance97.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance97
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(7, 177)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(238, 25)
        Me.DD_DV.TabIndex = 108
        Me.DD_DV.TabStop = False
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(7, 149)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(412, 25)
        Me.LB_Druckvorlagen.TabIndex = 486
    End Sub

End Class
