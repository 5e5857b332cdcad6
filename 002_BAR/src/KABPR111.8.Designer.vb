Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Momentan angezeigtes Projekt hier hinterlegen oder mit 'Entf'  [oder Rechtsklick] wi" &
        "eder entfernen.", Infragistics.Win.ToolTipImage.Default, "Projektfavoriten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("EDV Valnolio Seite", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Angebotsschreibung/Ausschreibung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anfangstext für die Angebotsschreibung. Zum Ändern wählen Sie die Schaltfläche 'Ang" &
        "ebotstexte'.", Infragistics.Win.ToolTipImage.Default, "Angebotsschreibung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Angebotsschreibung/Ausschreibung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlusstext für die Angebotsschreibung.  Zum Ändern wählen Sie die Schaltfläche '" &
        "Angebotstexte'.", Infragistics.Win.ToolTipImage.Default, "Angebotsschreibung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Projektfavoriten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neues Projekt mit einer automatisch ermittelten Kennung anlegen [-->Optionen-->Muster" &
        "]", Infragistics.Win.ToolTipImage.Default, "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage oder Anzeige: Projektkennung [Nummer] eingeben, dann mit Enter auslösen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Projektfavoriten", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'PRANZ
        '
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRANZ.Location = New System.Drawing.Point(0, 0)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(260, 262)
        Me.PRANZ.TabIndex = 5
        '
        'PVANZ_alt
        '
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PVANZ_alt.DisplayLayout.Appearance = Appearance65
        Me.PVANZ_alt.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PVANZ_alt.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance66.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance66.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance66.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ_alt.DisplayLayout.GroupByBox.Appearance = Appearance66
        Appearance67.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ_alt.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance67
        Me.PVANZ_alt.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance68.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance68.BackColor2 = System.Drawing.SystemColors.Control
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance68.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ_alt.DisplayLayout.GroupByBox.PromptAppearance = Appearance68
        Me.PVANZ_alt.DisplayLayout.MaxColScrollRegions = 1
        Me.PVANZ_alt.DisplayLayout.MaxRowScrollRegions = 1
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PVANZ_alt.DisplayLayout.Override.ActiveCellAppearance = Appearance69
        Appearance70.BackColor = System.Drawing.SystemColors.Highlight
        Appearance70.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PVANZ_alt.DisplayLayout.Override.ActiveRowAppearance = Appearance70
        Me.PVANZ_alt.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PVANZ_alt.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Me.PVANZ_alt.DisplayLayout.Override.CardAreaAppearance = Appearance71
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Appearance72.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PVANZ_alt.DisplayLayout.Override.CellAppearance = Appearance72
        Me.PVANZ_alt.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.PVANZ_alt.DisplayLayout.Override.CellPadding = 0
        Appearance73.BackColor = System.Drawing.SystemColors.Control
        Appearance73.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance73.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance73.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance73.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ_alt.DisplayLayout.Override.GroupByRowAppearance = Appearance73
        Appearance74.TextHAlignAsString = "Left"
        Me.PVANZ_alt.DisplayLayout.Override.HeaderAppearance = Appearance74
        Me.PVANZ_alt.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.PVANZ_alt.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.BorderColor = System.Drawing.Color.Silver
        Me.PVANZ_alt.DisplayLayout.Override.RowAppearance = Appearance75
        Me.PVANZ_alt.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PVANZ_alt.DisplayLayout.Override.TemplateAddRowAppearance = Appearance76
        Me.PVANZ_alt.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PVANZ_alt.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PVANZ_alt.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PVANZ_alt.iBSHilfe_Einsprung = Nothing
        Me.PVANZ_alt.iBSMerkmal01 = Nothing
        Me.PVANZ_alt.iBSMerkmal02 = Nothing
        Me.PVANZ_alt.Location = New System.Drawing.Point(357, 120)
        Me.PVANZ_alt.Name = "PVANZ_alt"
        Me.PVANZ_alt.Size = New System.Drawing.Size(85, 131)
        Me.PVANZ_alt.TabIndex = 308
        UltraToolTipInfo51.ToolTipText = "Momentan angezeigtes Projekt hier hinterlegen oder mit 'Entf'  [oder Rechtsklick]" &
    " wieder entfernen."
        UltraToolTipInfo51.ToolTipTitle = "Projektfavoriten"
        Me.UTOOLTIP.SetUltraToolTip(Me.PVANZ_alt, UltraToolTipInfo51)
        '
        'LL_HOE
        '
        Me.LL_HOE.iBSMerkmal01 = Nothing
        Me.LL_HOE.iBSMerkmal02 = Nothing
        Me.LL_HOE.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LL_HOE.Location = New System.Drawing.Point(281, 218)
        Me.LL_HOE.Name = "LL_HOE"
        Me.LL_HOE.Size = New System.Drawing.Size(20, 17)
        Me.LL_HOE.TabIndex = 307
        UltraToolTipInfo52.ToolTipText = "EDV Valnolio Seite"
        Me.UTOOLTIP.SetUltraToolTip(Me.LL_HOE, UltraToolTipInfo52)
        Me.LL_HOE.Visible = False
        '
        'ADANZ
        '
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ADANZ.DisplayLayout.Appearance = Appearance108
        Me.ADANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ADANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance109.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance109.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance109.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.GroupByBox.Appearance = Appearance109
        Appearance110.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance110
        Me.ADANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance111.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance111.BackColor2 = System.Drawing.SystemColors.Control
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance111
        Me.ADANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ADANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ADANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance112
        Appearance113.BackColor = System.Drawing.SystemColors.Highlight
        Appearance113.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ADANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance113
        Me.ADANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ADANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.CardAreaAppearance = Appearance114
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Appearance115.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ADANZ.DisplayLayout.Override.CellAppearance = Appearance115
        Me.ADANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ADANZ.DisplayLayout.Override.CellPadding = 0
        Appearance116.BackColor = System.Drawing.SystemColors.Control
        Appearance116.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance116.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance116.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance116.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance116
        Appearance117.TextHAlignAsString = "Left"
        Me.ADANZ.DisplayLayout.Override.HeaderAppearance = Appearance117
        Me.ADANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.ADANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Me.ADANZ.DisplayLayout.Override.RowAppearance = Appearance118
        Me.ADANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ADANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.ADANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ADANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ADANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ADANZ.iBSHilfe_Einsprung = Nothing
        Me.ADANZ.iBSMerkmal01 = Nothing
        Me.ADANZ.iBSMerkmal02 = Nothing
        Me.ADANZ.Location = New System.Drawing.Point(0, 0)
        Me.ADANZ.Name = "ADANZ"
        Me.ADANZ.Size = New System.Drawing.Size(204, 251)
        Me.ADANZ.TabIndex = 2
        '
        'GB_ALL
        '
        Me.GB_ALL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_ALL.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.GB_ALL.Controls.Add(Me.SPLITTER_VRE)
        Me.GB_ALL.iBSHilfe_Einsprung = Nothing
        Me.GB_ALL.iBSMerkmal01 = Nothing
        Me.GB_ALL.iBSMerkmal02 = Nothing
        Me.GB_ALL.Location = New System.Drawing.Point(3, 50)
        Me.GB_ALL.Name = "GB_ALL"
        Me.GB_ALL.Size = New System.Drawing.Size(829, 743)
        Me.GB_ALL.TabIndex = 262
        '
        'SPLITTER_VRE
        '
        Me.SPLITTER_VRE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VRE.Name = "SPLITTER_VRE"
        '
        'SPLITTER_VRE.Panel1
        '
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.SPLITTER_HRE)
        '
        'SPLITTER_VRE.Panel2
        '
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.GB_TEXT)
        Me.SPLITTER_VRE.Size = New System.Drawing.Size(828, 747)
        Me.SPLITTER_VRE.SplitterDistance = 505
        Me.SPLITTER_VRE.TabIndex = 293
        '
        'SPLITTER_HRE
        '
        Me.SPLITTER_HRE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HRE.Panel1
        '
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.GB_ALG)
        '
        'SPLITTER_HRE.Panel2
        '
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.GB_BAK)
        Me.SPLITTER_HRE.Size = New System.Drawing.Size(502, 745)
        Me.SPLITTER_HRE.SplitterDistance = 640
        Me.SPLITTER_HRE.TabIndex = 292
        Me.SPLITTER_HRE.TabStop = False
        '
        'GB_TEXT
        '
        Me.GB_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_TEXT.Controls.Add(Me.SPLITTER_RV1)
        Me.GB_TEXT.iBSHilfe_Einsprung = Nothing
        Me.GB_TEXT.iBSMerkmal01 = Nothing
        Me.GB_TEXT.iBSMerkmal02 = Nothing
        Me.GB_TEXT.Location = New System.Drawing.Point(-2, 0)
        Me.GB_TEXT.Name = "GB_TEXT"
        Me.GB_TEXT.Size = New System.Drawing.Size(316, 738)
        Me.GB_TEXT.TabIndex = 291
        Me.GB_TEXT.Text = "Projektbeschreibung..."
        '
        'SPLITTER_RV1
        '
        Me.SPLITTER_RV1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_RV1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_RV1.Location = New System.Drawing.Point(6, 16)
        Me.SPLITTER_RV1.Name = "SPLITTER_RV1"
        Me.SPLITTER_RV1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_RV1.Panel1
        '
        Me.SPLITTER_RV1.Panel1.Controls.Add(Me.H_TEXT)
        Me.SPLITTER_RV1.Panel1.Controls.Add(Me.B_FONT_PRO)
        '
        'SPLITTER_RV1.Panel2
        '
        Me.SPLITTER_RV1.Panel2.Controls.Add(Me.SPLITTER_RV2)
        Me.SPLITTER_RV1.Size = New System.Drawing.Size(304, 717)
        Me.SPLITTER_RV1.SplitterDistance = 181
        Me.SPLITTER_RV1.TabIndex = 291
        '
        'SPLITTER_RV2
        '
        Me.SPLITTER_RV2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_RV2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_RV2.Name = "SPLITTER_RV2"
        Me.SPLITTER_RV2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_RV2.Panel1
        '
        Me.SPLITTER_RV2.Panel1.Controls.Add(Me.SPLITTER_RV3)
        '
        'SPLITTER_RV2.Panel2
        '
        Me.SPLITTER_RV2.Panel2.Controls.Add(Me.PVANZ)
        Me.SPLITTER_RV2.Size = New System.Drawing.Size(302, 530)
        Me.SPLITTER_RV2.SplitterDistance = 275
        Me.SPLITTER_RV2.TabIndex = 0
        '
        'SPLITTER_RV3
        '
        Me.SPLITTER_RV3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_RV3.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_RV3.Name = "SPLITTER_RV3"
        Me.SPLITTER_RV3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_RV3.Panel1
        '
        Me.SPLITTER_RV3.Panel1.Controls.Add(Me.A250U)
        Me.SPLITTER_RV3.Panel1.Controls.Add(Me.A250)
        '
        'SPLITTER_RV3.Panel2
        '
        Me.SPLITTER_RV3.Panel2.Controls.Add(Me.E250U)
        Me.SPLITTER_RV3.Panel2.Controls.Add(Me.E250)
        Me.SPLITTER_RV3.Size = New System.Drawing.Size(302, 275)
        Me.SPLITTER_RV3.SplitterDistance = 135
        Me.SPLITTER_RV3.TabIndex = 274
        '
        'A250U
        '
        Appearance120.TextHAlignAsString = "Left"
        Appearance120.TextVAlignAsString = "Top"
        Me.A250U.Appearance = Appearance120
        Me.A250U.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.A250U.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A250U.Location = New System.Drawing.Point(0, 0)
        Me.A250U.Name = "A250U"
        Me.A250U.Size = New System.Drawing.Size(302, 135)
        Me.A250U.TabIndex = 273
        UltraToolTipInfo53.ToolTipTextFormatted = "Anfangstext für die Angebotsschreibung/Ausschreibung. Zum Ändern wählen Sie die S" & _
    "chaltfläche 'Angebotstexte/Ausschreibung' oder Klicken Sie hier auf diese Schalt" & _
    "fläche."
        UltraToolTipInfo53.ToolTipTitle = "Angebotsschreibung/Ausschreibung"
        Me.UTOOLTIP.SetUltraToolTip(Me.A250U, UltraToolTipInfo53)
        '
        'A250
        '
        Me.A250.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.A250.AutoSize = False
        Me.A250.iBSAutoSelect = True
        Me.A250.iBSFNr = 0
        Me.A250.iBSMerkmal01 = Nothing
        Me.A250.iBSMerkmal02 = Nothing
        Me.A250.iBSPruefStatus = Nothing
        Me.A250.iBSSMOD_ok = False
        Me.A250.Location = New System.Drawing.Point(0, 0)
        Me.A250.Margin = New System.Windows.Forms.Padding(4)
        Me.A250.Multiline = True
        Me.A250.Name = "A250"
        Me.A250.ReadOnly = True
        Me.A250.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.A250.Size = New System.Drawing.Size(49, 135)
        Me.A250.TabIndex = 272
        UltraToolTipInfo54.ToolTipText = "Anfangstext für die Angebotsschreibung. Zum Ändern wählen Sie die Schaltfläche '" & _
    "Angebotstexte'."
        UltraToolTipInfo54.ToolTipTitle = "Angebotsschreibung"
        Me.UTOOLTIP.SetUltraToolTip(Me.A250, UltraToolTipInfo54)
        Me.A250.Visible = False
        '
        'E250U
        '
        Appearance121.TextHAlignAsString = "Left"
        Appearance121.TextVAlignAsString = "Top"
        Me.E250U.Appearance = Appearance121
        Me.E250U.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        Me.E250U.Dock = System.Windows.Forms.DockStyle.Fill
        Me.E250U.Location = New System.Drawing.Point(0, 0)
        Me.E250U.Name = "E250U"
        Me.E250U.Size = New System.Drawing.Size(302, 136)
        Me.E250U.TabIndex = 274
        UltraToolTipInfo55.ToolTipTextFormatted = "Endetext für die Angebotsschreibung/Ausschreibung. Zum Ändern wählen Sie die Scha" & _
    "ltfläche 'Angebotstexte/Ausschreibung' oder Klicken Sie hier auf diese Schaltflä" & _
    "che."
        UltraToolTipInfo55.ToolTipTitle = "Angebotsschreibung/Ausschreibung"
        Me.UTOOLTIP.SetUltraToolTip(Me.E250U, UltraToolTipInfo55)
        '
        'E250
        '
        Me.E250.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.E250.AutoSize = False
        Me.E250.iBSAutoSelect = True
        Me.E250.iBSFNr = 0
        Me.E250.iBSMerkmal01 = Nothing
        Me.E250.iBSMerkmal02 = Nothing
        Me.E250.iBSPruefStatus = Nothing
        Me.E250.iBSSMOD_ok = False
        Me.E250.Location = New System.Drawing.Point(0, 0)
        Me.E250.Margin = New System.Windows.Forms.Padding(4)
        Me.E250.Multiline = True
        Me.E250.Name = "E250"
        Me.E250.ReadOnly = True
        Me.E250.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.E250.Size = New System.Drawing.Size(69, 134)
        Me.E250.TabIndex = 273
        UltraToolTipInfo56.ToolTipText = "Schlusstext für die Angebotsschreibung.  Zum Ändern wählen Sie die Schaltfläche " & _
    "'Angebotstexte'."
        UltraToolTipInfo56.ToolTipTitle = "Angebotsschreibung"
        Me.UTOOLTIP.SetUltraToolTip(Me.E250, UltraToolTipInfo56)
        Me.E250.Visible = False
        '
        'PVANZ
        '
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PVANZ.DisplayLayout.Appearance = Appearance122
        Me.PVANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PVANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance123.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance123.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance123.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.GroupByBox.Appearance = Appearance123
        Appearance124.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance124
        Me.PVANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance125.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance125.BackColor2 = System.Drawing.SystemColors.Control
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance125.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance125
        Me.PVANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PVANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Appearance126.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PVANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance126
        Appearance127.BackColor = System.Drawing.SystemColors.Highlight
        Appearance127.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PVANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance127
        Me.PVANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PVANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.CardAreaAppearance = Appearance128
        Appearance129.BorderColor = System.Drawing.Color.Silver
        Appearance129.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PVANZ.DisplayLayout.Override.CellAppearance = Appearance129
        Me.PVANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.PVANZ.DisplayLayout.Override.CellPadding = 0
        Appearance130.BackColor = System.Drawing.SystemColors.Control
        Appearance130.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance130.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance130.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance130.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance130
        Appearance131.TextHAlignAsString = "Left"
        Me.PVANZ.DisplayLayout.Override.HeaderAppearance = Appearance131
        Me.PVANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.PVANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.BorderColor = System.Drawing.Color.Silver
        Me.PVANZ.DisplayLayout.Override.RowAppearance = Appearance132
        Me.PVANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance133.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PVANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance133
        Me.PVANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PVANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PVANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PVANZ.iBSHilfe_Einsprung = Nothing
        Me.PVANZ.iBSMerkmal01 = Nothing
        Me.PVANZ.iBSMerkmal02 = Nothing
        Me.PVANZ.Location = New System.Drawing.Point(0, 0)
        Me.PVANZ.Name = "PVANZ"
        Me.PVANZ.Size = New System.Drawing.Size(174, 209)
        Me.PVANZ.TabIndex = 275
        UltraToolTipInfo57.ToolTipTextFormatted = "Momentan angezeigtes Projekt hier hinterlegen oder mit 'Entf'&edsp;&edsp;[oder Rechtsk" & _
    "lick] wieder entfernen."
        UltraToolTipInfo57.ToolTipTitle = "Projektfavoriten"
        Me.UTOOLTIP.SetUltraToolTip(Me.PVANZ, UltraToolTipInfo57)
        '
        'GB_OZ
        '
        Me.GB_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OZ.Controls.Add(Me.B_NEU)
        Me.GB_OZ.Controls.Add(Me.B_REF)
        Me.GB_OZ.Controls.Add(Me.B_AKT)
        Me.GB_OZ.Controls.Add(Me.A_PROJEKT)
        Me.GB_OZ.Controls.Add(Me.LB_Kennung)
        Me.GB_OZ.Controls.Add(Me.H_NUMMER)
        Me.GB_OZ.iBSHilfe_Einsprung = Nothing
        Me.GB_OZ.iBSMerkmal01 = Nothing
        Me.GB_OZ.iBSMerkmal02 = Nothing
        Me.GB_OZ.Location = New System.Drawing.Point(5, 5)
        Me.GB_OZ.Name = "GB_OZ"
        Me.GB_OZ.Size = New System.Drawing.Size(829, 40)
        Me.GB_OZ.TabIndex = 261
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(232, 7)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 327
        UltraToolTipInfo58.ToolTipText = "Neues Projekt mit einer automatisch ermittelten Kennung anlegen [-->Optionen-->M" &
    "uster]"
        UltraToolTipInfo58.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo58)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(268, 7)
        Me.A_PROJEKT.MaxLength = 255
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(314, 25)
        Me.A_PROJEKT.TabIndex = 292
        '
        'LB_Kennung
        '
        Me.LB_Kennung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_Kennung.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Kennung.iBSMerkmal01 = Nothing
        Me.LB_Kennung.iBSMerkmal02 = Nothing
        Me.LB_Kennung.Location = New System.Drawing.Point(5, 7)
        Me.LB_Kennung.Name = "LB_Kennung"
        Me.LB_Kennung.Size = New System.Drawing.Size(107, 25)
        Me.LB_Kennung.TabIndex = 25
        Me.LB_Kennung.Text = "Kennung"
        Me.LB_Kennung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_NUMMER
        '
        Me.H_NUMMER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = False
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(112, 7)
        Me.H_NUMMER.MaxLength = 10
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(120, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo59.ToolTipText = "Neuanlage oder Anzeige: Projektkennung [Nummer] eingeben, dann mit Enter auslösen"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo59)
        Me.H_NUMMER.WordWrap = False
        '
        'cnm111
        '
        Me.cnm111.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm111.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator233, Me.PV_01, Me.ToolStripSeparator234})
        Me.cnm111.Name = "cnm218"
        Me.cnm111.Size = New System.Drawing.Size(226, 42)
        UltraToolTipInfo60.ToolTipTextFormatted = "Das gewählte Projekt auf der Projektschaltfläche 01,02,...,10 ablegen."
        UltraToolTipInfo60.ToolTipTitle = "Projektfavoriten"
        Me.UTOOLTIP.SetUltraToolTip(Me.cnm111, UltraToolTipInfo60)
        '
        'ToolStripSeparator233
        '
        Me.ToolStripSeparator233.Name = "ToolStripSeparator233"
        Me.ToolStripSeparator233.Size = New System.Drawing.Size(222, 6)
        '
        'PV_01
        '
        Me.PV_01.Image = My.Resources.Resources.docs_16
        Me.PV_01.Name = "PV_01"
        Me.PV_01.Size = New System.Drawing.Size(225, 26)
        Me.PV_01.Text = "Projekt --> Projektfavorit 01"
        '
        'ToolStripSeparator234
        '
        Me.ToolStripSeparator234.Name = "ToolStripSeparator234"
        Me.ToolStripSeparator234.Size = New System.Drawing.Size(222, 6)
        '
        'IBSLabel16
        '
        Me.IBSLabel16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(7, 10)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel16.TabIndex = 260
        Me.IBSLabel16.Text = "Position [1...8]"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel27
        '
        Me.IBSLabel27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(147, 149)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel27.TabIndex = 273
        Me.IBSLabel27.Text = "Stellenanzahl: Stufe 3 der Position, z.B. 'Bauabschnitt' [0,...,3 Stellen]"
        Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel28
        '
        Me.IBSLabel28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(7, 149)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel28.TabIndex = 272
        Me.IBSLabel28.Text = "Stufe 3"
        Me.IBSLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel29
        '
        Me.IBSLabel29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(147, 125)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel29.TabIndex = 270
        Me.IBSLabel29.Text = "Stellenanzahl: Stufe 2 der Position, z.B. 'Los' [0,...,3 Stellen]"
        Me.IBSLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel30
        '
        Me.IBSLabel30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(7, 125)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel30.TabIndex = 269
        Me.IBSLabel30.Text = "Stufe 2"
        Me.IBSLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel31
        '
        Me.IBSLabel31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(147, 102)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel31.TabIndex = 267
        Me.IBSLabel31.Text = "Stellenanzahl: Stufe 1 der Position, z.B. 'Titel' [0,...,3 Stellen]"
        Me.IBSLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel32
        '
        Me.IBSLabel32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(7, 102)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel32.TabIndex = 266
        Me.IBSLabel32.Text = "Stufe 1"
        Me.IBSLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel33
        '
        Me.IBSLabel33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(148, 37)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel33.TabIndex = 264
        Me.IBSLabel33.Text = "Stellenanzahl: Index der Position [0,...,3 Stellen]"
        Me.IBSLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel34
        '
        Me.IBSLabel34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel34.iBSMerkmal01 = Nothing
        Me.IBSLabel34.iBSMerkmal02 = Nothing
        Me.IBSLabel34.Location = New System.Drawing.Point(7, 39)
        Me.IBSLabel34.Name = "IBSLabel34"
        Me.IBSLabel34.Size = New System.Drawing.Size(81, 23)
        Me.IBSLabel34.TabIndex = 263
        Me.IBSLabel34.Text = "Index"
        Me.IBSLabel34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel35
        '
        Me.IBSLabel35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel35.iBSMerkmal01 = Nothing
        Me.IBSLabel35.iBSMerkmal02 = Nothing
        Me.IBSLabel35.Location = New System.Drawing.Point(147, 12)
        Me.IBSLabel35.Name = "IBSLabel35"
        Me.IBSLabel35.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel35.TabIndex = 261
        Me.IBSLabel35.Text = "Stellenanzahl: Positionsnummer [1,2,...,8 Stellen]"
        Me.IBSLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel36
        '
        Me.IBSLabel36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel36.iBSMerkmal01 = Nothing
        Me.IBSLabel36.iBSMerkmal02 = Nothing
        Me.IBSLabel36.Location = New System.Drawing.Point(7, 10)
        Me.IBSLabel36.Name = "IBSLabel36"
        Me.IBSLabel36.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel36.TabIndex = 260
        Me.IBSLabel36.Text = "Positionsnummer"
        Me.IBSLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel39
        '
        Me.IBSLabel39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(147, 172)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel39.TabIndex = 276
        Me.IBSLabel39.Text = "Stellenanzahl: Stufe 4 der Position [0,...,3 Stellen]"
        Me.IBSLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel40
        '
        Me.IBSLabel40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(7, 172)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel40.TabIndex = 275
        Me.IBSLabel40.Text = "Stufe 4"
        Me.IBSLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel41
        '
        Me.IBSLabel41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel41.iBSMerkmal01 = Nothing
        Me.IBSLabel41.iBSMerkmal02 = Nothing
        Me.IBSLabel41.Location = New System.Drawing.Point(147, 149)
        Me.IBSLabel41.Name = "IBSLabel41"
        Me.IBSLabel41.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel41.TabIndex = 273
    End Sub
End Class
