Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Kann mit dem Windows Form-Designer modifiziert werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASGE022))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In diesen Katalog wird das Gerät kopiert", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nach dem Kopieren wird die Quell Teilleistung gelöscht!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' au" &
        "slösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch erhöht.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Nummer " & _
                "eingeben und mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gerätekatalog", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GEANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance1
        Me.GEANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.GEANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GEANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance2
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GEANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.GEANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GEANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.GEANZ.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GEANZ.DisplayLayout.Override.CellAppearance = Appearance5
        Me.GEANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GEANZ.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.GEANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance7.TextHAlignAsString = "Left"
        Me.GEANZ.DisplayLayout.Override.HeaderAppearance = Appearance7
        Me.GEANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GEANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.GEANZ.DisplayLayout.Override.RowAppearance = Appearance8
        Me.GEANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GEANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.GEANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GEANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GEANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GEANZ.iBSHilfe_Einsprung = Nothing
        Me.GEANZ.iBSMerkmal01 = Nothing
        Me.GEANZ.iBSMerkmal02 = Nothing
        Me.GEANZ.Location = New System.Drawing.Point(0, 0)
        Me.GEANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GEANZ.Name = "GEANZ"
        Me.GEANZ.Size = New System.Drawing.Size(140, 194)
        Me.GEANZ.TabIndex = 60
        Me.GEANZ.TabStop = False
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MAANZ.DisplayLayout.Appearance = Appearance10
        Me.MAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance12
        Me.MAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.MAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.MAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MAANZ.DisplayLayout.Override.CellAppearance = Appearance17
        Me.MAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.TextHAlignAsString = "Left"
        Me.MAANZ.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.MAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Me.MAANZ.DisplayLayout.Override.RowAppearance = Appearance20
        Me.MAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.MAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MAANZ.iBSHilfe_Einsprung = Nothing
        Me.MAANZ.iBSMerkmal01 = Nothing
        Me.MAANZ.iBSMerkmal02 = Nothing
        Me.MAANZ.Location = New System.Drawing.Point(26, 220)
        Me.MAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MAANZ.Name = "MAANZ"
        Me.MAANZ.Size = New System.Drawing.Size(114, 189)
        Me.MAANZ.TabIndex = 822
        Me.MAANZ.TabStop = False
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance22
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance23
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance24
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance25.BackColor2 = System.Drawing.SystemColors.Control
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance25
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance26
        Appearance27.BackColor = System.Drawing.SystemColors.Highlight
        Appearance27.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance27
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Appearance29.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance29
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance30.BackColor = System.Drawing.SystemColors.Control
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance30
        Appearance31.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance32
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance33
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(199, 234)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(111, 100)
        Me.DRANZ.TabIndex = 823
        Me.DRANZ.TabStop = False
        Me.DRANZ.Visible = False
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.LOANZ.DisplayLayout.Appearance = Appearance34
        Me.LOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.LOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance35.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.GroupByBox.Appearance = Appearance35
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance36
        Me.LOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance37.BackColor2 = System.Drawing.SystemColors.Control
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance37.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance37
        Me.LOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.LOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance38
        Appearance39.BackColor = System.Drawing.SystemColors.Highlight
        Appearance39.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance39
        Me.LOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.LOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance40
        Appearance41.BorderColor = System.Drawing.Color.Silver
        Appearance41.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.LOANZ.DisplayLayout.Override.CellAppearance = Appearance41
        Me.LOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.LOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance42.BackColor = System.Drawing.SystemColors.Control
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance42
        Appearance43.TextHAlignAsString = "Left"
        Me.LOANZ.DisplayLayout.Override.HeaderAppearance = Appearance43
        Me.LOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.LOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Me.LOANZ.DisplayLayout.Override.RowAppearance = Appearance44
        Me.LOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance45
        Me.LOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.LOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.LOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.LOANZ.iBSHilfe_Einsprung = Nothing
        Me.LOANZ.iBSMerkmal01 = Nothing
        Me.LOANZ.iBSMerkmal02 = Nothing
        Me.LOANZ.Location = New System.Drawing.Point(148, 52)
        Me.LOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.LOANZ.Name = "LOANZ"
        Me.LOANZ.Size = New System.Drawing.Size(162, 126)
        Me.LOANZ.TabIndex = 821
        Me.LOANZ.TabStop = False
        '
        'Panel_RE
        '
        Me.Panel_RE.Controls.Add(Me.GB_KEY)
        Me.Panel_RE.Controls.Add(Me.GB_ALG)
        Me.Panel_RE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_RE.Location = New System.Drawing.Point(0, 0)
        Me.Panel_RE.Name = "Panel_RE"
        Me.Panel_RE.Size = New System.Drawing.Size(801, 626)
        Me.Panel_RE.TabIndex = 292
        '
        'GB_KEY
        '
        Me.GB_KEY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KEY.Controls.Add(Me.H_COPY_KAT)
        Me.GB_KEY.Controls.Add(Me.CB_LOE)
        Me.GB_KEY.Controls.Add(Me.H_COPY)
        Me.GB_KEY.Controls.Add(Me.SCHRITT)
        Me.GB_KEY.Controls.Add(Me.B_NEU)
        Me.GB_KEY.Controls.Add(Me.LB_KATALOG)
        Me.GB_KEY.Controls.Add(Me.DD_KAT)
        Me.GB_KEY.Controls.Add(Me.H_NUMMER)
        Me.GB_KEY.Controls.Add(Me.LB_Nummer)
        Me.GB_KEY.iBSHilfe_Einsprung = Nothing
        Me.GB_KEY.iBSMerkmal01 = Nothing
        Me.GB_KEY.iBSMerkmal02 = Nothing
        Me.GB_KEY.Location = New System.Drawing.Point(4, 4)
        Me.GB_KEY.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KEY.Name = "GB_KEY"
        Me.GB_KEY.Size = New System.Drawing.Size(790, 58)
        Me.GB_KEY.TabIndex = 290
        '
        'H_COPY_KAT
        '
        Appearance46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY_KAT.Appearance = Appearance46
        Me.H_COPY_KAT.AutoSize = False
        Me.H_COPY_KAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY_KAT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_COPY_KAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_COPY_KAT.iBSAutoSelect = True
        Me.H_COPY_KAT.iBSFNr = 0
        Me.H_COPY_KAT.iBSMerkmal01 = Nothing
        Me.H_COPY_KAT.iBSMerkmal02 = Nothing
        Me.H_COPY_KAT.iBSPruefStatus = Nothing
        Me.H_COPY_KAT.iBSSMOD_ok = False
        Me.H_COPY_KAT.Location = New System.Drawing.Point(516, 16)
        Me.H_COPY_KAT.Margin = New System.Windows.Forms.Padding(4)
        Me.H_COPY_KAT.MaxLength = 15
        Me.H_COPY_KAT.Name = "H_COPY_KAT"
        Me.H_COPY_KAT.Size = New System.Drawing.Size(60, 25)
        Me.H_COPY_KAT.TabIndex = 833
        UltraToolTipInfo1.ToolTipText = "In diesen Katalog wird das Gerät kopiert"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_COPY_KAT, UltraToolTipInfo1)
        Me.H_COPY_KAT.WordWrap = False
        '
        'CB_LOE
        '
        Me.CB_LOE.iBSMerkmal01 = Nothing
        Me.CB_LOE.iBSMerkmal02 = Nothing
        Me.CB_LOE.Location = New System.Drawing.Point(496, 20)
        Me.CB_LOE.Name = "CB_LOE"
        Me.CB_LOE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LOE.Size = New System.Drawing.Size(20, 20)
        Me.CB_LOE.TabIndex = 832
        Me.CB_LOE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipText = "Nach dem Kopieren wird die Quell Teilleistung gelöscht!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LOE, UltraToolTipInfo2)
        Me.CB_LOE.UseVisualStyleBackColor = True
        '
        'H_COPY
        '
        Appearance47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY.Appearance = Appearance47
        Me.H_COPY.AutoSize = False
        Me.H_COPY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_COPY.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_COPY.iBSAutoSelect = True
        Me.H_COPY.iBSFNr = 0
        Me.H_COPY.iBSMerkmal01 = Nothing
        Me.H_COPY.iBSMerkmal02 = Nothing
        Me.H_COPY.iBSPruefStatus = Nothing
        Me.H_COPY.iBSSMOD_ok = False
        Me.H_COPY.Location = New System.Drawing.Point(351, 15)
        Me.H_COPY.Margin = New System.Windows.Forms.Padding(4)
        Me.H_COPY.MaxLength = 15
        Me.H_COPY.Name = "H_COPY"
        Me.H_COPY.Size = New System.Drawing.Size(145, 25)
        Me.H_COPY.TabIndex = 831
        UltraToolTipInfo3.ToolTipText = "Kopieren der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' au" & _
    "slösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_COPY, UltraToolTipInfo3)
        Me.H_COPY.WordWrap = False
        '
        'SCHRITT
        '
        Me.SCHRITT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SCHRITT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHRITT.Location = New System.Drawing.Point(297, 18)
        Me.SCHRITT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SCHRITT.Name = "SCHRITT"
        Me.SCHRITT.Size = New System.Drawing.Size(50, 19)
        Me.SCHRITT.TabIndex = 394
        UltraToolTipInfo4.ToolTipText = "Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch erhöht."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITT, UltraToolTipInfo4)
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(261, 15)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 393
        UltraToolTipInfo5.ToolTipText = "Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Nummer" & _
    " eingeben und mit Enter auslösen."
        UltraToolTipInfo5.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo5)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'LB_KATALOG
        '
        Me.LB_KATALOG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_KATALOG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_KATALOG.ForeColor = System.Drawing.Color.Blue
        Me.LB_KATALOG.iBSMerkmal01 = Nothing
        Me.LB_KATALOG.iBSMerkmal02 = Nothing
        Me.LB_KATALOG.Location = New System.Drawing.Point(531, 15)
        Me.LB_KATALOG.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_KATALOG.Name = "LB_KATALOG"
        Me.LB_KATALOG.Size = New System.Drawing.Size(250, 25)
        Me.LB_KATALOG.TabIndex = 391
        Me.LB_KATALOG.Text = "Katalog"
        Me.LB_KATALOG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KAT
        '
        Me.DD_KAT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KAT.AutoSize = False
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KAT.DisplayLayout.Appearance = Appearance48
        Me.DD_KAT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KAT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.GroupByBox.Appearance = Appearance49
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance50
        Me.DD_KAT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance51.BackColor2 = System.Drawing.SystemColors.Control
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.PromptAppearance = Appearance51
        Me.DD_KAT.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KAT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KAT.DisplayLayout.Override.ActiveCellAppearance = Appearance52
        Appearance53.BackColor = System.Drawing.SystemColors.Highlight
        Appearance53.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KAT.DisplayLayout.Override.ActiveRowAppearance = Appearance53
        Me.DD_KAT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KAT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.CardAreaAppearance = Appearance54
        Appearance55.BorderColor = System.Drawing.Color.Silver
        Appearance55.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KAT.DisplayLayout.Override.CellAppearance = Appearance55
        Me.DD_KAT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KAT.DisplayLayout.Override.CellPadding = 0
        Appearance56.BackColor = System.Drawing.SystemColors.Control
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.GroupByRowAppearance = Appearance56
        Appearance57.TextHAlignAsString = "Left"
        Me.DD_KAT.DisplayLayout.Override.HeaderAppearance = Appearance57
        Me.DD_KAT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KAT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Me.DD_KAT.DisplayLayout.Override.RowAppearance = Appearance58
        Me.DD_KAT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance59.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KAT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance59
        Me.DD_KAT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KAT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KAT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KAT.iBSMerkmal01 = Nothing
        Me.DD_KAT.iBSMerkmal02 = Nothing
        Me.DD_KAT.Location = New System.Drawing.Point(36, 33)
        Me.DD_KAT.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KAT.MaxLength = 10
        Me.DD_KAT.Name = "DD_KAT"
        Me.DD_KAT.Size = New System.Drawing.Size(57, 25)
        Me.DD_KAT.TabIndex = 390
        UltraToolTipInfo6.ToolTipText = "Gerätekatalog"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KAT, UltraToolTipInfo6)
        Me.DD_KAT.Visible = False
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 15
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(120, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo7.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo7)
        Me.H_NUMMER.WordWrap = False
        '
        'LB_Nummer
        '
        Me.LB_Nummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Nummer.ForeColor = System.Drawing.Color.Blue
        Me.LB_Nummer.iBSMerkmal01 = Nothing
        Me.LB_Nummer.iBSMerkmal02 = Nothing
        Me.LB_Nummer.Location = New System.Drawing.Point(9, 15)
        Me.LB_Nummer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Nummer.Name = "LB_Nummer"
        Me.LB_Nummer.Size = New System.Drawing.Size(129, 25)
        Me.LB_Nummer.TabIndex = 293
        Me.LB_Nummer.Text = "Nummer"
        Me.LB_Nummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.PANEL_VOR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel43)
        Me.GB_ALG.Controls.Add(Me.IBSLabel42)
        Me.GB_ALG.Controls.Add(Me.IBSLabel41)
        Me.GB_ALG.Controls.Add(Me.SCHMIFA)
        Me.GB_ALG.Controls.Add(Me.VERBRAUCH)
        Me.GB_ALG.Controls.Add(Me.LSTG)
        Me.GB_ALG.Controls.Add(Me.SAKO)
        Me.GB_ALG.Controls.Add(Me.STD_REIFEN)
        Me.GB_ALG.Controls.Add(Me.GEWICHT)
        Me.GB_ALG.Controls.Add(Me.BGL)
        Me.GB_ALG.Controls.Add(Me.STD_MON)
        Me.GB_ALG.Controls.Add(Me.AJAHR)
        Me.GB_ALG.Controls.Add(Me.ANSCHAFFUNG)
        Me.GB_ALG.Controls.Add(Me.IBSLabel40)
        Me.GB_ALG.Controls.Add(Me.IBSLabel39)
        Me.GB_ALG.Controls.Add(Me.IBSLabel38)
        Me.GB_ALG.Controls.Add(Me.IBSLabel37)
        Me.GB_ALG.Controls.Add(Me.IBSLabel36)
        Me.GB_ALG.Controls.Add(Me.IBSLabel35)
        Me.GB_ALG.Controls.Add(Me.GroupBox4)
        Me.GB_ALG.Controls.Add(Me.GroupBox2)
        Me.GB_ALG.Controls.Add(Me.A_SUMME)
        Me.GB_ALG.Controls.Add(Me.A_KOS_REIFEN)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_REIFEN)
        Me.GB_ALG.Controls.Add(Me.DD_KA_REIFEN)
        Me.GB_ALG.Controls.Add(Me.REIFEN)
        Me.GB_ALG.Controls.Add(Me.A_KOS_REP)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_REP)
        Me.GB_ALG.Controls.Add(Me.DD_KA_REP)
        Me.GB_ALG.Controls.Add(Me.REP)
        Me.GB_ALG.Controls.Add(Me.A_KOS_VERSI)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_VERSI)
        Me.GB_ALG.Controls.Add(Me.DD_KA_VERSI)
        Me.GB_ALG.Controls.Add(Me.VERSI)
        Me.GB_ALG.Controls.Add(Me.A_KOS_STEUER)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_STEUER)
        Me.GB_ALG.Controls.Add(Me.DD_KA_STEUER)
        Me.GB_ALG.Controls.Add(Me.STEUER)
        Me.GB_ALG.Controls.Add(Me.A_KOS_ZINS)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_ZINS)
        Me.GB_ALG.Controls.Add(Me.DD_KA_ZINS)
        Me.GB_ALG.Controls.Add(Me.IBSLabel34)
        Me.GB_ALG.Controls.Add(Me.ZINS)
        Me.GB_ALG.Controls.Add(Me.A_KOS_AFA)
        Me.GB_ALG.Controls.Add(Me.FAKTOR_AFA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel33)
        Me.GB_ALG.Controls.Add(Me.DD_KA_AFA)
        Me.GB_ALG.Controls.Add(Me.AFA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel32)
        Me.GB_ALG.Controls.Add(Me.IBSLabel31)
        Me.GB_ALG.Controls.Add(Me.IBSLabel30)
        Me.GB_ALG.Controls.Add(Me.IBSLabel29)
        Me.GB_ALG.Controls.Add(Me.IBSLabel28)
        Me.GB_ALG.Controls.Add(Me.IBSLabel27)
        Me.GB_ALG.Controls.Add(Me.A_KOS_MA)
        Me.GB_ALG.Controls.Add(Me.GroupBox5)
        Me.GB_ALG.Controls.Add(Me.B_MA)
        Me.GB_ALG.Controls.Add(Me.MA_GRU)
        Me.GB_ALG.Controls.Add(Me.DD_KT_MA)
    End Sub

End Class
