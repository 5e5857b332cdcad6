Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim AppearanceX_ As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_0 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AppearanceX_22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfoX_ As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Text der entsprechenden Berichtszeile (wenn diese aktiviert ist). Doppelklick: Fontgrößenä" &
                "nderung!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_0 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfoX_7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.AG_NAME4.Size = New System.Drawing.Size(28, 21)
        Me.AG_NAME4.TabIndex = 206
        Me.AG_NAME4.Visible = False
        Me.AG_NAME4.WordWrap = False
        Me.RTB.Location = New System.Drawing.Point(491, 253)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(100, 96)
        Me.RTB.TabIndex = 829
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        Me.AG_PLZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_PLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AG_PLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_PLZ.iBSAutoSelect = False
        Me.AG_PLZ.iBSFNr = 0
        Me.AG_PLZ.iBSMerkmal01 = Nothing
        Me.AG_PLZ.iBSMerkmal02 = Nothing
        Me.AG_PLZ.iBSPruefStatus = Nothing
        Me.AG_PLZ.iBSSMOD_ok = False
        Me.AG_PLZ.Location = New System.Drawing.Point(707, 23)
        Me.AG_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_PLZ.MaxLength = 5
        Me.AG_PLZ.Name = "AG_PLZ"
        Me.AG_PLZ.Size = New System.Drawing.Size(28, 21)
        Me.AG_PLZ.TabIndex = 209
        Me.AG_PLZ.Visible = False
        Me.AG_PLZ.WordWrap = False
        AppearanceX_.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZEANZ.DisplayLayout.Appearance = AppearanceX_
        Me.ZEANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZEANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        AppearanceX_0.BackColor = System.Drawing.SystemColors.ActiveBorder
        AppearanceX_0.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceX_0.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        AppearanceX_0.BorderColor = System.Drawing.SystemColors.Window
        Me.ZEANZ.DisplayLayout.GroupByBox.Appearance = AppearanceX_0
        AppearanceX_1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZEANZ.DisplayLayout.GroupByBox.BandLabelAppearance = AppearanceX_1
        Me.ZEANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        AppearanceX_2.BackColor = System.Drawing.SystemColors.ControlLightLight
        AppearanceX_2.BackColor2 = System.Drawing.SystemColors.Control
        AppearanceX_2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        AppearanceX_2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZEANZ.DisplayLayout.GroupByBox.PromptAppearance = AppearanceX_2
        Me.ZEANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZEANZ.DisplayLayout.MaxRowScrollRegions = 1
        AppearanceX_3.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZEANZ.DisplayLayout.Override.ActiveCellAppearance = AppearanceX_3
        AppearanceX_4.BackColor = System.Drawing.SystemColors.Highlight
        AppearanceX_4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZEANZ.DisplayLayout.Override.ActiveRowAppearance = AppearanceX_4
        Me.ZEANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZEANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        AppearanceX_5.BackColor = System.Drawing.SystemColors.Window
        Me.ZEANZ.DisplayLayout.Override.CardAreaAppearance = AppearanceX_5
        AppearanceX_6.BorderColor = System.Drawing.Color.Silver
        AppearanceX_6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZEANZ.DisplayLayout.Override.CellAppearance = AppearanceX_6
        Me.ZEANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ZEANZ.DisplayLayout.Override.CellPadding = 0
        AppearanceX_7.BackColor = System.Drawing.SystemColors.Control
        AppearanceX_7.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceX_7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        AppearanceX_7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        AppearanceX_7.BorderColor = System.Drawing.SystemColors.Window
        Me.ZEANZ.DisplayLayout.Override.GroupByRowAppearance = AppearanceX_7
        AppearanceX_8.TextHAlignAsString = "Left"
        Me.ZEANZ.DisplayLayout.Override.HeaderAppearance = AppearanceX_8
        Me.ZEANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.ZEANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        AppearanceX_9.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_9.BorderColor = System.Drawing.Color.Silver
        Me.ZEANZ.DisplayLayout.Override.RowAppearance = AppearanceX_9
        Me.ZEANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        AppearanceX_10.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZEANZ.DisplayLayout.Override.TemplateAddRowAppearance = AppearanceX_10
        Me.ZEANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZEANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZEANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZEANZ.iBSHilfe_Einsprung = Nothing
        Me.ZEANZ.iBSMerkmal01 = Nothing
        Me.ZEANZ.iBSMerkmal02 = Nothing
        Me.ZEANZ.Location = New System.Drawing.Point(296, 4)
        Me.ZEANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ZEANZ.Name = "ZEANZ"
        Me.ZEANZ.Size = New System.Drawing.Size(188, 184)
        Me.ZEANZ.TabIndex = 828
        Me.UDT_BDA.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.UDT_BDA.DateTime = New Date(2013, 6, 5, 0, 0, 0, 0)
        Me.UDT_BDA.Location = New System.Drawing.Point(638, 252)
        Me.UDT_BDA.Margin = New System.Windows.Forms.Padding(4)
        Me.UDT_BDA.Name = "UDT_BDA"
        Me.UDT_BDA.Size = New System.Drawing.Size(129, 21)
        Me.UDT_BDA.TabIndex = 2
        Me.UDT_BDA.Value = New Date(2013, 6, 5, 0, 0, 0, 0)
        Me.UDT_BDA.Visible = False
        AppearanceX_11.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RDANZ.DisplayLayout.Appearance = AppearanceX_11
        Me.RDANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RDANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        AppearanceX_12.BackColor = System.Drawing.SystemColors.ActiveBorder
        AppearanceX_12.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceX_12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        AppearanceX_12.BorderColor = System.Drawing.SystemColors.Window
        Me.RDANZ.DisplayLayout.GroupByBox.Appearance = AppearanceX_12
        AppearanceX_13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RDANZ.DisplayLayout.GroupByBox.BandLabelAppearance = AppearanceX_13
        Me.RDANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        AppearanceX_14.BackColor = System.Drawing.SystemColors.ControlLightLight
        AppearanceX_14.BackColor2 = System.Drawing.SystemColors.Control
        AppearanceX_14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        AppearanceX_14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RDANZ.DisplayLayout.GroupByBox.PromptAppearance = AppearanceX_14
        Me.RDANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.RDANZ.DisplayLayout.MaxRowScrollRegions = 1
        AppearanceX_15.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RDANZ.DisplayLayout.Override.ActiveCellAppearance = AppearanceX_15
        AppearanceX_16.BackColor = System.Drawing.SystemColors.Highlight
        AppearanceX_16.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RDANZ.DisplayLayout.Override.ActiveRowAppearance = AppearanceX_16
        Me.RDANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RDANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        AppearanceX_17.BackColor = System.Drawing.SystemColors.Window
        Me.RDANZ.DisplayLayout.Override.CardAreaAppearance = AppearanceX_17
        AppearanceX_18.BorderColor = System.Drawing.Color.Silver
        AppearanceX_18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RDANZ.DisplayLayout.Override.CellAppearance = AppearanceX_18
        Me.RDANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RDANZ.DisplayLayout.Override.CellPadding = 0
        AppearanceX_19.BackColor = System.Drawing.SystemColors.Control
        AppearanceX_19.BackColor2 = System.Drawing.SystemColors.ControlDark
        AppearanceX_19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        AppearanceX_19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        AppearanceX_19.BorderColor = System.Drawing.SystemColors.Window
        Me.RDANZ.DisplayLayout.Override.GroupByRowAppearance = AppearanceX_19
        AppearanceX_20.TextHAlignAsString = "Left"
        Me.RDANZ.DisplayLayout.Override.HeaderAppearance = AppearanceX_20
        Me.RDANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.RDANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        AppearanceX_21.BackColor = System.Drawing.SystemColors.Window
        AppearanceX_21.BorderColor = System.Drawing.Color.Silver
        Me.RDANZ.DisplayLayout.Override.RowAppearance = AppearanceX_21
        Me.RDANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        AppearanceX_22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RDANZ.DisplayLayout.Override.TemplateAddRowAppearance = AppearanceX_22
        Me.RDANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.RDANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RDANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RDANZ.iBSHilfe_Einsprung = Nothing
        Me.RDANZ.iBSMerkmal01 = Nothing
        Me.RDANZ.iBSMerkmal02 = Nothing
        Me.RDANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RDANZ.Location = New System.Drawing.Point(0, 0)
        Me.RDANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.RDANZ.Name = "RDANZ"
        Me.RDANZ.Size = New System.Drawing.Size(205, 285)
        Me.RDANZ.TabIndex = 288
        Me.AG_NAME3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME3.iBSAutoSelect = False
        Me.AG_NAME3.iBSFNr = 0
        Me.AG_NAME3.iBSMerkmal01 = Nothing
        Me.AG_NAME3.iBSMerkmal02 = Nothing
        Me.AG_NAME3.iBSPruefStatus = Nothing
        Me.AG_NAME3.iBSSMOD_ok = False
        Me.AG_NAME3.Location = New System.Drawing.Point(595, 23)
        Me.AG_NAME3.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME3.MaxLength = 40
        Me.AG_NAME3.Name = "AG_NAME3"
        Me.AG_NAME3.Size = New System.Drawing.Size(28, 21)
        Me.AG_NAME3.TabIndex = 205
        Me.AG_NAME3.Visible = False
        Me.AG_NAME3.WordWrap = False
        Me.AG_ANREDE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_ANREDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_ANREDE.iBSAutoSelect = False
        Me.AG_ANREDE.iBSFNr = 0
        Me.AG_ANREDE.iBSMerkmal01 = Nothing
        Me.AG_ANREDE.iBSMerkmal02 = Nothing
        Me.AG_ANREDE.iBSPruefStatus = Nothing
        Me.AG_ANREDE.iBSSMOD_ok = False
        Me.AG_ANREDE.Location = New System.Drawing.Point(512, 23)
        Me.AG_ANREDE.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ANREDE.MaxLength = 10
        Me.AG_ANREDE.Name = "AG_ANREDE"
        Me.AG_ANREDE.Size = New System.Drawing.Size(28, 21)
        Me.AG_ANREDE.TabIndex = 201
        Me.AG_ANREDE.Visible = False
        Me.AG_ANREDE.WordWrap = False
        Me.AG_NAME2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME2.iBSAutoSelect = False
        Me.AG_NAME2.iBSFNr = 0
        Me.AG_NAME2.iBSMerkmal01 = Nothing
        Me.AG_NAME2.iBSMerkmal02 = Nothing
        Me.AG_NAME2.iBSPruefStatus = Nothing
        Me.AG_NAME2.iBSSMOD_ok = False
        Me.AG_NAME2.Location = New System.Drawing.Point(567, 23)
        Me.AG_NAME2.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME2.MaxLength = 40
        Me.AG_NAME2.Name = "AG_NAME2"
        Me.AG_NAME2.Size = New System.Drawing.Size(28, 21)
        Me.AG_NAME2.TabIndex = 204
        Me.AG_NAME2.Visible = False
        Me.AG_NAME2.WordWrap = False
        Me.AG_STR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_STR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_STR.iBSAutoSelect = False
        Me.AG_STR.iBSFNr = 0
        Me.AG_STR.iBSMerkmal01 = Nothing
        Me.AG_STR.iBSMerkmal02 = Nothing
        Me.AG_STR.iBSPruefStatus = Nothing
        Me.AG_STR.iBSSMOD_ok = False
        Me.AG_STR.Location = New System.Drawing.Point(651, 23)
        Me.AG_STR.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_STR.MaxLength = 40
        Me.AG_STR.Name = "AG_STR"
        Me.AG_STR.Size = New System.Drawing.Size(28, 21)
        Me.AG_STR.TabIndex = 207
        Me.AG_STR.Visible = False
        Me.AG_STR.WordWrap = False
        Me.AG_LKZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AG_LKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_LKZ.iBSAutoSelect = False
        Me.AG_LKZ.iBSFNr = 0
        Me.AG_LKZ.iBSMerkmal01 = Nothing
        Me.AG_LKZ.iBSMerkmal02 = Nothing
        Me.AG_LKZ.iBSPruefStatus = Nothing
        Me.AG_LKZ.iBSSMOD_ok = False
        Me.AG_LKZ.Location = New System.Drawing.Point(679, 23)
        Me.AG_LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_LKZ.MaxLength = 3
        Me.AG_LKZ.Name = "AG_LKZ"
        Me.AG_LKZ.Size = New System.Drawing.Size(28, 21)
        Me.AG_LKZ.TabIndex = 202
        Me.AG_LKZ.Visible = False
        Me.AG_LKZ.WordWrap = False
        Me.AG_ORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_ORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_ORT.iBSAutoSelect = False
        Me.AG_ORT.iBSFNr = 0
        Me.AG_ORT.iBSMerkmal01 = Nothing
        Me.AG_ORT.iBSMerkmal02 = Nothing
        Me.AG_ORT.iBSPruefStatus = Nothing
        Me.AG_ORT.iBSSMOD_ok = False
        Me.AG_ORT.Location = New System.Drawing.Point(735, 23)
        Me.AG_ORT.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ORT.MaxLength = 40
        Me.AG_ORT.Name = "AG_ORT"
        Me.AG_ORT.Size = New System.Drawing.Size(28, 21)
        Me.AG_ORT.TabIndex = 200
        Me.AG_ORT.Visible = False
        Me.AG_ORT.WordWrap = False
        Me.SPLITTER_URE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_URE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_URE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_URE.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_URE.Name = "SPLITTER_URE"
        '
        'SPLITTER_URE.Panel1
        '
        Me.SPLITTER_URE.Panel1.Controls.Add(Me.RD_TEXT)
        '
        'SPLITTER_URE.Panel2
        '
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.GB_XR)
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.GB_EINZEL)
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.GB_REBU)
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.OZANZ)
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.MAANZ)
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.KZANZ)
        Me.SPLITTER_URE.Size = New System.Drawing.Size(465, 297)
        Me.SPLITTER_URE.SplitterDistance = 25
        Me.SPLITTER_URE.SplitterWidth = 5
        Me.SPLITTER_URE.TabIndex = 828
        Me.RD_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RD_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RD_TEXT.iBSAutoSelect = False
        Me.RD_TEXT.iBSFNr = 0
        Me.RD_TEXT.iBSMerkmal01 = Nothing
        Me.RD_TEXT.iBSMerkmal02 = Nothing
        Me.RD_TEXT.iBSPruefStatus = Nothing
        Me.RD_TEXT.iBSSMOD_ok = False
        Me.RD_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RD_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.RD_TEXT.Multiline = True
        Me.RD_TEXT.Name = "RD_TEXT"
        Me.RD_TEXT.Size = New System.Drawing.Size(23, 295)
        Me.RD_TEXT.TabIndex = 826
        UltraToolTipInfoX_.ToolTipText = "Text der entsprechenden Berichtszeile (wenn diese aktiviert ist). Doppelklick: Fo" &
    "ntgrößenänderung!"
        Me.UTOOLTIP.SetUltraToolTip(Me.RD_TEXT, UltraToolTipInfoX_)
        Me.GB_XR.Controls.Add(Me.B_MB)
        Me.GB_XR.Controls.Add(Me.XR_AB)
        Me.GB_XR.Controls.Add(Me.XR_OK)
        Me.GB_XR.Controls.Add(Me.IBSLabel26)
        Me.GB_XR.Controls.Add(Me.eMail_AG)
        Me.GB_XR.Controls.Add(Me.IBSLabel25)
        Me.GB_XR.Controls.Add(Me.Telefon_AG)
        Me.GB_XR.Controls.Add(Me.IBSuGroupBox4)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner_AG)
        Me.GB_XR.Controls.Add(Me.IBSLabel24)
        Me.GB_XR.Controls.Add(Me.IBSLabel23)
        Me.GB_XR.Controls.Add(Me.Vertragvom)
        Me.GB_XR.Controls.Add(Me.IBSLabel22)
        Me.GB_XR.Controls.Add(Me.IBSLabel21)
        Me.GB_XR.Controls.Add(Me.eMail)
        Me.GB_XR.Controls.Add(Me.Telefon)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner)
        Me.GB_XR.Controls.Add(Me.IBSLabel14)
        Me.GB_XR.Controls.Add(Me.Vertragsnummer)
        Me.GB_XR.Controls.Add(Me.IBSLabel20)
        Me.GB_XR.Controls.Add(Me.Bestellnummer)
        Me.GB_XR.Controls.Add(Me.IBSLabel15)
        Me.GB_XR.Controls.Add(Me.Leitlinien_ID)
        Me.GB_XR.Controls.Add(Me.IBSLabel13)
        Me.GB_XR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_XR.iBSHilfe_Einsprung = Nothing
        Me.GB_XR.iBSMerkmal01 = Nothing
        Me.GB_XR.iBSMerkmal02 = Nothing
        Me.GB_XR.Location = New System.Drawing.Point(3, 8)
        Me.GB_XR.Name = "GB_XR"
        Me.GB_XR.Size = New System.Drawing.Size(394, 303)
        Me.GB_XR.TabIndex = 850
        Me.GB_XR.Text = "XRechnung (CII)"
        Me.GB_XR.Visible = False
        Me.XR_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XR_AB.iBSHilfe_Einsprung = Nothing
        Me.XR_AB.iBSMerkmal01 = Nothing
        Me.XR_AB.iBSMerkmal02 = Nothing
        Me.XR_AB.Location = New System.Drawing.Point(231, 264)
        Me.XR_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.XR_AB.Name = "XR_AB"
        Me.XR_AB.Size = New System.Drawing.Size(100, 25)
        Me.XR_AB.TabIndex = 865
        Me.XR_AB.Text = "Abbruch"
        Me.XR_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XR_OK.iBSHilfe_Einsprung = Nothing
        Me.XR_OK.iBSMerkmal01 = Nothing
        Me.XR_OK.iBSMerkmal02 = Nothing
        Me.XR_OK.Location = New System.Drawing.Point(131, 264)
        Me.XR_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.XR_OK.Name = "XR_OK"
        Me.XR_OK.Size = New System.Drawing.Size(100, 25)
        Me.XR_OK.TabIndex = 864
        Me.XR_OK.Text = "OK"
        Me.IBSLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(6, 231)
        Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel26.TabIndex = 863
        Me.IBSLabel26.Text = "eMail (AG)"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.eMail_AG.AutoSize = False
        Me.eMail_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail_AG.iBSAutoSelect = True
        Me.eMail_AG.iBSFNr = 0
        Me.eMail_AG.iBSMerkmal01 = Nothing
        Me.eMail_AG.iBSMerkmal02 = Nothing
        Me.eMail_AG.iBSPruefStatus = Nothing
        Me.eMail_AG.iBSSMOD_ok = False
        Me.eMail_AG.Location = New System.Drawing.Point(131, 231)
        Me.eMail_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail_AG.MaxLength = 255
        Me.eMail_AG.Name = "eMail_AG"
        Me.eMail_AG.Size = New System.Drawing.Size(275, 25)
        Me.eMail_AG.TabIndex = 862
        UltraToolTipInfoX_0.ToolTipTextFormatted = "Kontaktdaten des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail_AG, UltraToolTipInfoX_0)
        Me.eMail_AG.WordWrap = False
        Me.IBSLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(6, 206)
        Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel25.TabIndex = 861
        Me.IBSLabel25.Text = "Telefon (AG)"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Telefon_AG.AutoSize = False
        Me.Telefon_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon_AG.iBSAutoSelect = True
        Me.Telefon_AG.iBSFNr = 0
        Me.Telefon_AG.iBSMerkmal01 = Nothing
        Me.Telefon_AG.iBSMerkmal02 = Nothing
        Me.Telefon_AG.iBSPruefStatus = Nothing
        Me.Telefon_AG.iBSSMOD_ok = False
        Me.Telefon_AG.Location = New System.Drawing.Point(131, 206)
        Me.Telefon_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon_AG.MaxLength = 255
        Me.Telefon_AG.Name = "Telefon_AG"
        Me.Telefon_AG.Size = New System.Drawing.Size(275, 25)
        Me.Telefon_AG.TabIndex = 860
        UltraToolTipInfoX_1.ToolTipTextFormatted = "Kontaktdaten des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon_AG, UltraToolTipInfoX_1)
        Me.Telefon_AG.WordWrap = False
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox5)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(9, 176)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(345, 2)
        Me.IBSuGroupBox4.TabIndex = 859
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(345, 2)
        Me.IBSuGroupBox5.TabIndex = 372
        Me.Ansprechpartner_AG.AutoSize = False
        Me.Ansprechpartner_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner_AG.iBSAutoSelect = True
        Me.Ansprechpartner_AG.iBSFNr = 0
        Me.Ansprechpartner_AG.iBSMerkmal01 = Nothing
        Me.Ansprechpartner_AG.iBSMerkmal02 = Nothing
        Me.Ansprechpartner_AG.iBSPruefStatus = Nothing
        Me.Ansprechpartner_AG.iBSSMOD_ok = False
        Me.Ansprechpartner_AG.Location = New System.Drawing.Point(131, 181)
        Me.Ansprechpartner_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner_AG.MaxLength = 255
        Me.Ansprechpartner_AG.Name = "Ansprechpartner_AG"
        Me.Ansprechpartner_AG.Size = New System.Drawing.Size(275, 25)
        Me.Ansprechpartner_AG.TabIndex = 857
        UltraToolTipInfoX_2.ToolTipTextFormatted = "Kontaktdaten des AG&edsp;&edsp;für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner_AG, UltraToolTipInfoX_2)
        Me.Ansprechpartner_AG.WordWrap = False
        Me.IBSLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(6, 181)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel24.TabIndex = 858
        Me.IBSLabel24.Text = "Kontakt (AG)"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(265, 73)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(34, 25)
        Me.IBSLabel23.TabIndex = 850
        Me.IBSLabel23.Text = "vom"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IBSLabel23.Visible = False
        Me.Vertragvom.AutoSize = False
        Me.Vertragvom.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2010
        Me.Vertragvom.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vertragvom.iBSAutoSelect = True
        Me.Vertragvom.iBSFNr = 0
        Me.Vertragvom.iBSMerkmal01 = Nothing
        Me.Vertragvom.iBSMerkmal02 = Nothing
        Me.Vertragvom.iBSPruefStatus = Nothing
        Me.Vertragvom.iBSSMOD_ok = False
        Me.Vertragvom.Location = New System.Drawing.Point(306, 73)
        Me.Vertragvom.Margin = New System.Windows.Forms.Padding(4)
        Me.Vertragvom.Name = "Vertragvom"
        Me.Vertragvom.Size = New System.Drawing.Size(100, 25)
        Me.Vertragvom.TabIndex = 850
        UltraToolTipInfoX_3.ToolTipTextFormatted = "Vertragsdatum vom..."
        Me.UTOOLTIP.SetUltraToolTip(Me.Vertragvom, UltraToolTipInfoX_3)
        Me.Vertragvom.Visible = False
        Me.IBSLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(6, 121)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel22.TabIndex = 856
        Me.IBSLabel22.Text = "Telefon (AN)"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(6, 146)
        Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel21.TabIndex = 855
        Me.IBSLabel21.Text = "eMail (AN)"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.eMail.AutoSize = False
        Me.eMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail.iBSAutoSelect = True
        Me.eMail.iBSFNr = 0
        Me.eMail.iBSMerkmal01 = Nothing
        Me.eMail.iBSMerkmal02 = Nothing
        Me.eMail.iBSPruefStatus = Nothing
        Me.eMail.iBSSMOD_ok = False
        Me.eMail.Location = New System.Drawing.Point(131, 148)
        Me.eMail.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail.MaxLength = 255
        Me.eMail.Name = "eMail"
        Me.eMail.Size = New System.Drawing.Size(275, 25)
        Me.eMail.TabIndex = 854
        UltraToolTipInfoX_4.ToolTipTextFormatted = "Kontaktdaten des AN &edsp;für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail, UltraToolTipInfoX_4)
        Me.eMail.WordWrap = False
        Me.Telefon.AutoSize = False
        Me.Telefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon.iBSAutoSelect = True
        Me.Telefon.iBSFNr = 0
        Me.Telefon.iBSMerkmal01 = Nothing
        Me.Telefon.iBSMerkmal02 = Nothing
        Me.Telefon.iBSPruefStatus = Nothing
        Me.Telefon.iBSSMOD_ok = False
        Me.Telefon.Location = New System.Drawing.Point(131, 123)
        Me.Telefon.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon.MaxLength = 255
        Me.Telefon.Name = "Telefon"
        Me.Telefon.Size = New System.Drawing.Size(275, 25)
        Me.Telefon.TabIndex = 853
        UltraToolTipInfoX_5.ToolTipTextFormatted = "Kontaktdaten des AN für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon, UltraToolTipInfoX_5)
        Me.Telefon.WordWrap = False
        Me.Ansprechpartner.AutoSize = False
        Me.Ansprechpartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner.iBSAutoSelect = True
        Me.Ansprechpartner.iBSFNr = 0
        Me.Ansprechpartner.iBSMerkmal01 = Nothing
        Me.Ansprechpartner.iBSMerkmal02 = Nothing
        Me.Ansprechpartner.iBSPruefStatus = Nothing
        Me.Ansprechpartner.iBSSMOD_ok = False
        Me.Ansprechpartner.Location = New System.Drawing.Point(131, 98)
        Me.Ansprechpartner.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner.MaxLength = 255
        Me.Ansprechpartner.Name = "Ansprechpartner"
        Me.Ansprechpartner.Size = New System.Drawing.Size(275, 25)
        Me.Ansprechpartner.TabIndex = 851
        UltraToolTipInfoX_6.ToolTipTextFormatted = "Kontaktdaten des AN für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner, UltraToolTipInfoX_6)
        Me.Ansprechpartner.WordWrap = False
        Me.IBSLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(6, 98)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel14.TabIndex = 852
        Me.IBSLabel14.Text = "Kontakt (AN)"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Vertragsnummer.AutoSize = False
        Me.Vertragsnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vertragsnummer.iBSAutoSelect = True
        Me.Vertragsnummer.iBSFNr = 0
        Me.Vertragsnummer.iBSMerkmal01 = Nothing
        Me.Vertragsnummer.iBSMerkmal02 = Nothing
        Me.Vertragsnummer.iBSPruefStatus = Nothing
        Me.Vertragsnummer.iBSSMOD_ok = False
        Me.Vertragsnummer.Location = New System.Drawing.Point(131, 73)
        Me.Vertragsnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Vertragsnummer.MaxLength = 255
        Me.Vertragsnummer.Name = "Vertragsnummer"
        Me.Vertragsnummer.Size = New System.Drawing.Size(130, 25)
        Me.Vertragsnummer.TabIndex = 45
        UltraToolTipInfoX_7.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Vertragsnummer, UltraToolTipInfoX_7)
        Me.Vertragsnummer.WordWrap = False
        Me.IBSLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(6, 73)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel20.TabIndex = 850
        Me.IBSLabel20.Text = "Vertragsnummer"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bestellnummer.AutoSize = False
        Me.Bestellnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bestellnummer.iBSAutoSelect = True
        Me.Bestellnummer.iBSFNr = 0
        Me.Bestellnummer.iBSMerkmal01 = Nothing
        Me.Bestellnummer.iBSMerkmal02 = Nothing
        Me.Bestellnummer.iBSPruefStatus = Nothing
        Me.Bestellnummer.iBSSMOD_ok = False
        Me.Bestellnummer.Location = New System.Drawing.Point(131, 48)
        Me.Bestellnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Bestellnummer.MaxLength = 255
        Me.Bestellnummer.Name = "Bestellnummer"
        Me.Bestellnummer.Size = New System.Drawing.Size(275, 25)
        Me.Bestellnummer.TabIndex = 44
    End Sub
End Class
