Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim UltraToolTipInfo109 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lohnstamm aufrufen", Infragistics.Win.ToolTipImage.Default, "Anschrift", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo111 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer der Lohngruppe", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance165_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance166_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        '
        'IBSLabel15
        '
        Me.IBSLabel15.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel15.TabIndex = 317
        Me.IBSLabel15.Text = "Zins"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 190)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel14.TabIndex = 316
        Me.IBSLabel14.Text = "Afa"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_LO
        '
        Me.B_LO.Image = My.Resources.Resources.srch_16
        Me.B_LO.Location = New System.Drawing.Point(624, 94)
        Me.B_LO.Name = "B_LO"
        Me.B_LO.Size = New System.Drawing.Size(27, 25)
        Me.B_LO.TabIndex = 315
        Me.B_LO.TabStop = False
        UltraToolTipInfo109.ToolTipText = "Lohnstamm aufrufen"
        UltraToolTipInfo109.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LO, UltraToolTipInfo109)
        Me.B_LO.UseVisualStyleBackColor = True
        '
        'LO_GRU
        '
        Me.LO_GRU.AutoSize = False
        Me.LO_GRU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LO_GRU.iBSAutoSelect = True
        Me.LO_GRU.iBSFNr = 0
        Me.LO_GRU.iBSMerkmal01 = Nothing
        Me.LO_GRU.iBSMerkmal02 = Nothing
        Me.LO_GRU.iBSPruefStatus = Nothing
        Me.LO_GRU.iBSSMOD_ok = False
        Me.LO_GRU.Location = New System.Drawing.Point(540, 94)
        Me.LO_GRU.MaxLength = 10
        Me.LO_GRU.Name = "LO_GRU"
        Me.LO_GRU.Size = New System.Drawing.Size(84, 25)
        Me.LO_GRU.TabIndex = 13
        Me.LO_GRU.TabStop = False
        UltraToolTipInfo111.ToolTipText = "Nummer der Lohngruppe"
        Me.UTOOLTIP.SetUltraToolTip(Me.LO_GRU, UltraToolTipInfo111)
        Me.LO_GRU.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(109, 94)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel13.TabIndex = 313
        Me.IBSLabel13.Text = "h"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(109, 119)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel12.TabIndex = 312
        Me.IBSLabel12.Text = "€"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'A_KOS_LO
        '
        Me.A_KOS_LO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.A_KOS_LO.AutoSize = False
        Me.A_KOS_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_KOS_LO.iBSAutoSelect = True
        Me.A_KOS_LO.iBSFNr = 0
        Me.A_KOS_LO.iBSMerkmal01 = Nothing
        Me.A_KOS_LO.iBSMerkmal02 = Nothing
        Me.A_KOS_LO.iBSPruefStatus = Nothing
        Me.A_KOS_LO.iBSSMOD_ok = False
        Me.A_KOS_LO.Location = New System.Drawing.Point(671, 94)
        Me.A_KOS_LO.MaskInput = "-nn,nnn,nnn.nn"
        Me.A_KOS_LO.Name = "A_KOS_LO"
        Me.A_KOS_LO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.A_KOS_LO.ReadOnly = True
        Me.A_KOS_LO.Size = New System.Drawing.Size(110, 25)
        Me.A_KOS_LO.TabIndex = 311
        Me.A_KOS_LO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.A_KOS_LO.TabStop = False
        '
        'DD_KT_LO
        '
        Appearance155.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance155.FontData.BoldAsString = "True"
        Appearance155.ForeColor = System.Drawing.Color.Blue
        Me.DD_KT_LO.Appearance = Appearance155
        Me.DD_KT_LO.AutoSize = False
        Appearance165.BackColor = System.Drawing.SystemColors.Window
        Appearance165.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KT_LO.DisplayLayout.Appearance = Appearance165
        Me.DD_KT_LO.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KT_LO.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance157.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance157.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance157.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance157.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KT_LO.DisplayLayout.GroupByBox.Appearance = Appearance157
        Appearance158.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KT_LO.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance158
        Me.DD_KT_LO.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance152.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance152.BackColor2 = System.Drawing.SystemColors.Control
        Appearance152.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance152.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KT_LO.DisplayLayout.GroupByBox.PromptAppearance = Appearance152
        Me.DD_KT_LO.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KT_LO.DisplayLayout.MaxRowScrollRegions = 1
        Appearance160.BackColor = System.Drawing.SystemColors.Window
        Appearance160.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KT_LO.DisplayLayout.Override.ActiveCellAppearance = Appearance160
        Appearance159.BackColor = System.Drawing.SystemColors.Highlight
        Appearance159.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KT_LO.DisplayLayout.Override.ActiveRowAppearance = Appearance159
        Me.DD_KT_LO.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Me.DD_KT_LO.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Appearance174.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KT_LO.DisplayLayout.Override.CardAreaAppearance = Appearance174
        Appearance153.BorderColor = System.Drawing.Color.Silver
        Appearance153.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KT_LO.DisplayLayout.Override.CellAppearance = Appearance153
        Me.DD_KT_LO.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KT_LO.DisplayLayout.Override.CellPadding = 0
        Appearance162.BackColor = System.Drawing.SystemColors.Control
        Appearance162.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance162.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance162.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance162.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KT_LO.DisplayLayout.Override.GroupByRowAppearance = Appearance162
        Appearance168.TextHAlignAsString = "Left"
        Me.DD_KT_LO.DisplayLayout.Override.HeaderAppearance = Appearance168
        Me.DD_KT_LO.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KT_LO.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance177.BackColor = System.Drawing.SystemColors.Window
        Appearance177.BorderColor = System.Drawing.Color.Silver
        Me.DD_KT_LO.DisplayLayout.Override.RowAppearance = Appearance177
        Me.DD_KT_LO.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance166.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KT_LO.DisplayLayout.Override.TemplateAddRowAppearance = Appearance166
        Me.DD_KT_LO.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KT_LO.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KT_LO.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KT_LO.iBSMerkmal01 = Nothing
        Me.DD_KT_LO.iBSMerkmal02 = Nothing
        Me.DD_KT_LO.Location = New System.Drawing.Point(406, 94)
        Me.DD_KT_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KT_LO.MaxLength = 1
        Me.DD_KT_LO.Name = "DD_KT_LO"
        Me.DD_KT_LO.Size = New System.Drawing.Size(110, 25)
        Me.DD_KT_LO.TabIndex = 12
        '
        'DD_KA_LO
        '
        Appearance175.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance175.FontData.BoldAsString = "True"
        Appearance175.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_LO.Appearance = Appearance175
        Me.DD_KA_LO.AutoSize = False
        Appearance165_2.BackColor = System.Drawing.SystemColors.Window
        Appearance165_2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_LO.DisplayLayout.Appearance = Appearance165_2
        Me.DD_KA_LO.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_LO.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance166_2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance166_2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance166_2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance166_2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LO.DisplayLayout.GroupByBox.Appearance = Appearance166_2
        Appearance167.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_LO.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance167
        Me.DD_KA_LO.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance156.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance156.BackColor2 = System.Drawing.SystemColors.Control
        Appearance156.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance156.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_LO.DisplayLayout.GroupByBox.PromptAppearance = Appearance156
        Me.DD_KA_LO.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_LO.DisplayLayout.MaxRowScrollRegions = 1
        Appearance170.BackColor = System.Drawing.SystemColors.Window
        Appearance170.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_LO.DisplayLayout.Override.ActiveCellAppearance = Appearance170
        Appearance173.BackColor = System.Drawing.SystemColors.Highlight
        Appearance173.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_LO.DisplayLayout.Override.ActiveRowAppearance = Appearance173
        Me.DD_KA_LO.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Me.DD_KA_LO.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LO.DisplayLayout.Override.CardAreaAppearance = Appearance154
        Appearance164.BorderColor = System.Drawing.Color.Silver
        Appearance164.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_LO.DisplayLayout.Override.CellAppearance = Appearance164
        Me.DD_KA_LO.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_LO.DisplayLayout.Override.CellPadding = 0
        Appearance163.BackColor = System.Drawing.SystemColors.Control
        Appearance163.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance163.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance163.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance163.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LO.DisplayLayout.Override.GroupByRowAppearance = Appearance163
        Appearance71.TextHAlignAsString = "Left"
        Me.DD_KA_LO.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.DD_KA_LO.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_LO.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_LO.DisplayLayout.Override.RowAppearance = Appearance49
        Me.DD_KA_LO.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_LO.DisplayLayout.Override.TemplateAddRowAppearance = Appearance41
        Me.DD_KA_LO.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_LO.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_LO.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_LO.iBSMerkmal01 = Nothing
        Me.DD_KA_LO.iBSMerkmal02 = Nothing
        Me.DD_KA_LO.Location = New System.Drawing.Point(275, 94)
        Me.DD_KA_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_LO.MaxLength = 1
        Me.DD_KA_LO.Name = "DD_KA_LO"
        Me.DD_KA_LO.Size = New System.Drawing.Size(110, 25)
        Me.DD_KA_LO.TabIndex = 11
        '
        'MA_EP
        '
        Me.MA_EP.AutoSize = False
        Me.MA_EP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MA_EP.iBSAutoSelect = True
        Me.MA_EP.iBSFNr = 0
        Me.MA_EP.iBSMerkmal01 = Nothing
        Me.MA_EP.iBSMerkmal02 = Nothing
        Me.MA_EP.iBSPruefStatus = Nothing
        Me.MA_EP.iBSSMOD_ok = False
        Me.MA_EP.Location = New System.Drawing.Point(141, 119)
        Me.MA_EP.MaskInput = "-nn,nnn,nnn.nn"
        Me.MA_EP.Name = "MA_EP"
        Me.MA_EP.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MA_EP.Size = New System.Drawing.Size(110, 25)
        Me.MA_EP.TabIndex = 15
        Me.MA_EP.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 119)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel11.TabIndex = 304
        Me.IBSLabel11.Text = "Betriebsstoff"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 82)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(770, 2)
        Me.GroupBox1.TabIndex = 303
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 94)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel10.TabIndex = 302
        Me.IBSLabel10.Text = "Lohn"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LO_STD
        '
        Me.LO_STD.AutoSize = False
        Me.LO_STD.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LO_STD.iBSAutoSelect = True
        Me.LO_STD.iBSFNr = 0
        Me.LO_STD.iBSMerkmal01 = Nothing
        Me.LO_STD.iBSMerkmal02 = Nothing
        Me.LO_STD.iBSPruefStatus = Nothing
        Me.LO_STD.iBSSMOD_ok = False
        Me.LO_STD.Location = New System.Drawing.Point(141, 94)
        Me.LO_STD.MaskInput = "-nnn,nnn.nnnn"
        Me.LO_STD.Name = "LO_STD"
        Me.LO_STD.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LO_STD.Size = New System.Drawing.Size(110, 25)
        Me.LO_STD.TabIndex = 10
        Me.LO_STD.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'IBSLabel9
        '
        Me.IBSLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(681, 51)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel9.TabIndex = 300
        Me.IBSLabel9.Text = "Preis [€]"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(534, 51)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel8.TabIndex = 299
        Me.IBSLabel8.Text = "Stamm"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(403, 51)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel7.TabIndex = 298
        Me.IBSLabel7.Text = "Katalog"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(272, 51)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel6.TabIndex = 297
        Me.IBSLabel6.Text = "Kostenart"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(141, 51)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel5.TabIndex = 296
        Me.IBSLabel5.Text = "Ansatz"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'H_ME
        '
        Me.H_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_ME.AutoSize = False
        Me.H_ME.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Appearance179.BackColor = System.Drawing.SystemColors.Window
        Appearance179.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_ME.DisplayLayout.Appearance = Appearance179
        Me.H_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance192.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance192.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance192.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance192.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.GroupByBox.Appearance = Appearance192
        Appearance185.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance185
        Me.H_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance180.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance180.BackColor2 = System.Drawing.SystemColors.Control
        Appearance180.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance180.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance180
        Me.H_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.H_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance184.BackColor = System.Drawing.SystemColors.Window
        Appearance184.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance184
        Appearance190.BackColor = System.Drawing.SystemColors.Highlight
        Appearance190.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance190
        Me.H_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Me.H_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.[Dotted]
        Appearance182.BackColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.CardAreaAppearance = Appearance182
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_ME.DisplayLayout.Override.CellAppearance = Appearance69
        Me.H_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_ME.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance60.TextHAlignAsString = "Left"
        Me.H_ME.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.H_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Me.H_ME.DisplayLayout.Override.RowAppearance = Appearance57
        Me.H_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance53
        Me.H_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.Location = New System.Drawing.Point(711, 13)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(70, 25)
        Me.H_ME.TabIndex = 2
        '
        'IBSLabel4
        '
        Me.IBSLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(663, 13)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(41, 25)
        Me.IBSLabel4.TabIndex = 295
        Me.IBSLabel4.Text = "ME"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 13)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZ
        '
        Me.BEZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEZ.AutoSize = False
        Me.BEZ.iBSAutoSelect = True
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(141, 13)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(500, 25)
        Me.BEZ.TabIndex = 1
        Me.BEZ.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(466, 696)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(120, 25)
        Me.F5.TabIndex = 83
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo1.ToolTipText = "Den vorigen Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo1)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(586, 696)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(120, 25)
        Me.F6.TabIndex = 82
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo2.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo2)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1066, 696)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(120, 25)
        Me.F12.TabIndex = 87
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(3, 696)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(150, 25)
        Me.B_FONT.TabIndex = 333
        Me.B_FONT.TabStop = False
        Me.B_FONT.Text = "Font 10"
    End Sub

End Class
