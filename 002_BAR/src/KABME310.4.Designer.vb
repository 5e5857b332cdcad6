Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim Appearance305 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance306 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance319 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance320 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance321 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance322 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance323 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance324 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance325 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance326 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance327 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance328 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance329 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance330 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance331 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance332 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance333 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance334 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance335 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance336 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance337 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance338 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance339 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance340 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        '
        'GB_FAK_POS_BIS
        '
        Me.GB_FAK_POS_BIS.Name = "GB_FAK_POS_BIS"
        Me.GB_FAK_POS_BIS.Size = New System.Drawing.Size(120, 25)
        Me.GB_FAK_POS_BIS.TabIndex = 862
        '
        'GB_FAK_ST1_BIS
        '
        Me.GB_FAK_ST1_BIS.AutoSize = False
        Me.GB_FAK_ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST1_BIS.iBSAutoSelect = False
        Me.GB_FAK_ST1_BIS.iBSFNr = 0
        Me.GB_FAK_ST1_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST1_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST1_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_ST1_BIS.iBSSMOD_ok = False
        Me.GB_FAK_ST1_BIS.Location = New System.Drawing.Point(236, 51)
        Me.GB_FAK_ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST1_BIS.MaxLength = 3
        Me.GB_FAK_ST1_BIS.Name = "GB_FAK_ST1_BIS"
        Me.GB_FAK_ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST1_BIS.TabIndex = 810
        '
        'GB_FAK_ST2_BIS
        '
        Me.GB_FAK_ST2_BIS.AutoSize = False
        Me.GB_FAK_ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST2_BIS.iBSAutoSelect = False
        Me.GB_FAK_ST2_BIS.iBSFNr = 0
        Me.GB_FAK_ST2_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST2_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST2_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_ST2_BIS.iBSSMOD_ok = False
        Me.GB_FAK_ST2_BIS.Location = New System.Drawing.Point(196, 51)
        Me.GB_FAK_ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST2_BIS.MaxLength = 3
        Me.GB_FAK_ST2_BIS.Name = "GB_FAK_ST2_BIS"
        Me.GB_FAK_ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST2_BIS.TabIndex = 860
        '
        'GB_FAK_ST3_BIS
        '
        Me.GB_FAK_ST3_BIS.AutoSize = False
        Me.GB_FAK_ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST3_BIS.iBSAutoSelect = False
        Me.GB_FAK_ST3_BIS.iBSFNr = 0
        Me.GB_FAK_ST3_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST3_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST3_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_ST3_BIS.iBSSMOD_ok = False
        Me.GB_FAK_ST3_BIS.Location = New System.Drawing.Point(156, 51)
        Me.GB_FAK_ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST3_BIS.MaxLength = 3
        Me.GB_FAK_ST3_BIS.Name = "GB_FAK_ST3_BIS"
        Me.GB_FAK_ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST3_BIS.TabIndex = 859
        '
        'GB_FAK_ST4_BIS
        '
        Me.GB_FAK_ST4_BIS.AutoSize = False
        Me.GB_FAK_ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST4_BIS.iBSAutoSelect = False
        Me.GB_FAK_ST4_BIS.iBSFNr = 0
        Me.GB_FAK_ST4_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST4_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST4_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_ST4_BIS.iBSSMOD_ok = False
        Me.GB_FAK_ST4_BIS.Location = New System.Drawing.Point(116, 51)
        Me.GB_FAK_ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST4_BIS.MaxLength = 3
        Me.GB_FAK_ST4_BIS.Name = "GB_FAK_ST4_BIS"
        Me.GB_FAK_ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST4_BIS.TabIndex = 858
        '
        'GB_FAK_ST5_BIS
        '
        Me.GB_FAK_ST5_BIS.AutoSize = False
        Me.GB_FAK_ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST5_BIS.iBSAutoSelect = False
        Me.GB_FAK_ST5_BIS.iBSFNr = 0
        Me.GB_FAK_ST5_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST5_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST5_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_ST5_BIS.iBSSMOD_ok = False
        Me.GB_FAK_ST5_BIS.Location = New System.Drawing.Point(76, 51)
        Me.GB_FAK_ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST5_BIS.MaxLength = 3
        Me.GB_FAK_ST5_BIS.Name = "GB_FAK_ST5_BIS"
        Me.GB_FAK_ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST5_BIS.TabIndex = 857
        '
        'GB_FAK_POS_VON
        '
        Me.GB_FAK_POS_VON.AutoSize = False
        Me.GB_FAK_POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_POS_VON.iBSAutoSelect = False
        Me.GB_FAK_POS_VON.iBSFNr = 0
        Me.GB_FAK_POS_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_POS_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_POS_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_POS_VON.iBSSMOD_ok = False
        Me.GB_FAK_POS_VON.Location = New System.Drawing.Point(276, 26)
        Me.GB_FAK_POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_POS_VON.MaxLength = 8
        Me.GB_FAK_POS_VON.Name = "GB_FAK_POS_VON"
        Me.GB_FAK_POS_VON.Size = New System.Drawing.Size(120, 25)
        Me.GB_FAK_POS_VON.TabIndex = 806
        '
        'GB_FAK_ST1_VON
        '
        Me.GB_FAK_ST1_VON.AutoSize = False
        Me.GB_FAK_ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST1_VON.iBSAutoSelect = False
        Me.GB_FAK_ST1_VON.iBSFNr = 0
        Me.GB_FAK_ST1_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST1_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST1_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_ST1_VON.iBSSMOD_ok = False
        Me.GB_FAK_ST1_VON.Location = New System.Drawing.Point(236, 26)
        Me.GB_FAK_ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST1_VON.MaxLength = 3
        Me.GB_FAK_ST1_VON.Name = "GB_FAK_ST1_VON"
        Me.GB_FAK_ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST1_VON.TabIndex = 805
        '
        'GB_FAK_ST2_VON
        '
        Me.GB_FAK_ST2_VON.AutoSize = False
        Me.GB_FAK_ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST2_VON.iBSAutoSelect = False
        Me.GB_FAK_ST2_VON.iBSFNr = 0
        Me.GB_FAK_ST2_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST2_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST2_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_ST2_VON.iBSSMOD_ok = False
        Me.GB_FAK_ST2_VON.Location = New System.Drawing.Point(196, 26)
        Me.GB_FAK_ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST2_VON.MaxLength = 3
        Me.GB_FAK_ST2_VON.Name = "GB_FAK_ST2_VON"
        Me.GB_FAK_ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST2_VON.TabIndex = 854
        '
        'GB_FAK_ST3_VON
        '
        Me.GB_FAK_ST3_VON.AutoSize = False
        Me.GB_FAK_ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST3_VON.iBSAutoSelect = False
        Me.GB_FAK_ST3_VON.iBSFNr = 0
        Me.GB_FAK_ST3_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST3_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST3_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_ST3_VON.iBSSMOD_ok = False
        Me.GB_FAK_ST3_VON.Location = New System.Drawing.Point(156, 26)
        Me.GB_FAK_ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST3_VON.MaxLength = 3
        Me.GB_FAK_ST3_VON.Name = "GB_FAK_ST3_VON"
        Me.GB_FAK_ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST3_VON.TabIndex = 853
        '
        'GB_FAK_ST4_VON
        '
        Me.GB_FAK_ST4_VON.AutoSize = False
        Me.GB_FAK_ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST4_VON.iBSAutoSelect = False
        Me.GB_FAK_ST4_VON.iBSFNr = 0
        Me.GB_FAK_ST4_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST4_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST4_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_ST4_VON.iBSSMOD_ok = False
        Me.GB_FAK_ST4_VON.Location = New System.Drawing.Point(116, 26)
        Me.GB_FAK_ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST4_VON.MaxLength = 3
        Me.GB_FAK_ST4_VON.Name = "GB_FAK_ST4_VON"
        Me.GB_FAK_ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST4_VON.TabIndex = 852
        '
        'GB_FAK_ST5_VON
        '
        Me.GB_FAK_ST5_VON.AutoSize = False
        Me.GB_FAK_ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_ST5_VON.iBSAutoSelect = False
        Me.GB_FAK_ST5_VON.iBSFNr = 0
        Me.GB_FAK_ST5_VON.iBSMerkmal01 = Nothing
        Me.GB_FAK_ST5_VON.iBSMerkmal02 = Nothing
        Me.GB_FAK_ST5_VON.iBSPruefStatus = Nothing
        Me.GB_FAK_ST5_VON.iBSSMOD_ok = False
        Me.GB_FAK_ST5_VON.Location = New System.Drawing.Point(76, 26)
        Me.GB_FAK_ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_ST5_VON.MaxLength = 3
        Me.GB_FAK_ST5_VON.Name = "GB_FAK_ST5_VON"
        Me.GB_FAK_ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.GB_FAK_ST5_VON.TabIndex = 800
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 101)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel3.TabIndex = 850
        Me.IBSLabel3.Text = "Faktor"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel4.TabIndex = 847
        Me.IBSLabel4.Text = "OZ Bis"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 26)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel5.TabIndex = 841
        Me.IBSLabel5.Text = "OZ Von"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_FAK_AB
        '
        Me.GB_FAK_AB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_FAK_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FAK_AB.iBSHilfe_Einsprung = Nothing
        Me.GB_FAK_AB.iBSMerkmal01 = Nothing
        Me.GB_FAK_AB.iBSMerkmal02 = Nothing
        Me.GB_FAK_AB.Location = New System.Drawing.Point(7, 159)
        Me.GB_FAK_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_AB.Name = "GB_FAK_AB"
        Me.GB_FAK_AB.Size = New System.Drawing.Size(150, 25)
        Me.GB_FAK_AB.TabIndex = 121
        Me.GB_FAK_AB.Text = "Abbruch"
        '
        'GB_FAK_OK
        '
        Me.GB_FAK_OK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_FAK_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FAK_OK.iBSHilfe_Einsprung = Nothing
        Me.GB_FAK_OK.iBSMerkmal01 = Nothing
        Me.GB_FAK_OK.iBSMerkmal02 = Nothing
        Me.GB_FAK_OK.Location = New System.Drawing.Point(7, 184)
        Me.GB_FAK_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_OK.Name = "GB_FAK_OK"
        Me.GB_FAK_OK.Size = New System.Drawing.Size(150, 25)
        Me.GB_FAK_OK.TabIndex = 120
        Me.GB_FAK_OK.Text = "OK"
        '
        'OZANZ
        '
        Appearance305.BackColor = System.Drawing.SystemColors.Window
        Appearance305.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance305
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance306.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance306.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance306.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance306.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance306
        Appearance307.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance307
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance308.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance308.BackColor2 = System.Drawing.SystemColors.Control
        Appearance308.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance308.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance308
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance309.BackColor = System.Drawing.SystemColors.Window
        Appearance309.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance309
        Appearance310.BackColor = System.Drawing.SystemColors.Highlight
        Appearance310.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance310
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance311.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance311
        Appearance312.BorderColor = System.Drawing.Color.Silver
        Appearance312.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance312
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance313.BackColor = System.Drawing.SystemColors.Control
        Appearance313.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance313.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance313.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance313.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance313
        Appearance314.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance314
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance315.BackColor = System.Drawing.SystemColors.Window
        Appearance315.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance315
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance316.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance316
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
        Me.OZANZ.TabIndex = 845
        '
        'GB_DA11
        '
        Me.GB_DA11.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.GB_DA11.Controls.Add(Me.IBSLabel7)
        Me.GB_DA11.Controls.Add(Me.DA11_KTR)
        Me.GB_DA11.Controls.Add(Me.CB_ADR_UEB)
        Me.GB_DA11.Controls.Add(Me.IBSLabel2)
        Me.GB_DA11.Controls.Add(Me.DA11_ADR)
        Me.GB_DA11.Controls.Add(Me.DA11_BNR)
        Me.GB_DA11.Controls.Add(Me.IBSLabel1)
        Me.GB_DA11.Controls.Add(Me.DA11_B_EIN)
        Me.GB_DA11.Controls.Add(Me.DA11_EIN)
        Me.GB_DA11.Controls.Add(Me.REBU_LB_VON)
        Me.GB_DA11.Controls.Add(Me.DA11_AB)
        Me.GB_DA11.Controls.Add(Me.DA11_OK)
        Me.GB_DA11.iBSHilfe_Einsprung = Nothing
        Me.GB_DA11.iBSMerkmal01 = Nothing
        Me.GB_DA11.iBSMerkmal02 = Nothing
        Me.GB_DA11.Location = New System.Drawing.Point(3, 354)
        Me.GB_DA11.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_DA11.Name = "GB_DA11"
        Me.GB_DA11.Size = New System.Drawing.Size(286, 210)
        Me.GB_DA11.TabIndex = 844
        Me.GB_DA11.Text = "Import DA11"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 124)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel7.TabIndex = 853
        Me.IBSLabel7.Text = "Kostenträger"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 76)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel2.TabIndex = 850
        Me.IBSLabel2.Text = "Adresse"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DA11_BNR
        '
        Me.DA11_BNR.AutoSize = False
        Me.DA11_BNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DA11_BNR.iBSAutoSelect = False
        Me.DA11_BNR.iBSFNr = 0
        Me.DA11_BNR.iBSMerkmal01 = Nothing
        Me.DA11_BNR.iBSMerkmal02 = Nothing
        Me.DA11_BNR.iBSPruefStatus = Nothing
        Me.DA11_BNR.iBSSMOD_ok = False
        Me.DA11_BNR.Location = New System.Drawing.Point(129, 51)
        Me.DA11_BNR.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_BNR.MaxLength = 10
        Me.DA11_BNR.Name = "DA11_BNR"
        Me.DA11_BNR.Size = New System.Drawing.Size(100, 25)
        Me.DA11_BNR.TabIndex = 848
        Me.DA11_BNR.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel1.TabIndex = 847
        Me.IBSLabel1.Text = "Aufmaßblatt"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'REBU_LB_VON
        '
        Me.REBU_LB_VON.iBSMerkmal01 = Nothing
        Me.REBU_LB_VON.iBSMerkmal02 = Nothing
        Me.REBU_LB_VON.Location = New System.Drawing.Point(9, 26)
        Me.REBU_LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.REBU_LB_VON.Name = "REBU_LB_VON"
        Me.REBU_LB_VON.Size = New System.Drawing.Size(120, 25)
        Me.REBU_LB_VON.TabIndex = 841
        Me.REBU_LB_VON.Text = "Eingabedatei"
        Me.REBU_LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DA11_AB
        '
        Me.DA11_AB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DA11_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA11_AB.iBSHilfe_Einsprung = Nothing
        Me.DA11_AB.iBSMerkmal01 = Nothing
        Me.DA11_AB.iBSMerkmal02 = Nothing
        Me.DA11_AB.Location = New System.Drawing.Point(7, 155)
        Me.DA11_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_AB.Name = "DA11_AB"
        Me.DA11_AB.Size = New System.Drawing.Size(150, 25)
        Me.DA11_AB.TabIndex = 121
        Me.DA11_AB.Text = "Abbruch"
        '
        'DA11_OK
        '
        Me.DA11_OK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DA11_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA11_OK.iBSHilfe_Einsprung = Nothing
        Me.DA11_OK.iBSMerkmal01 = Nothing
        Me.DA11_OK.iBSMerkmal02 = Nothing
        Me.DA11_OK.Location = New System.Drawing.Point(7, 180)
        Me.DA11_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_OK.Name = "DA11_OK"
        Me.DA11_OK.Size = New System.Drawing.Size(150, 25)
        Me.DA11_OK.TabIndex = 120
        Me.DA11_OK.Text = "OK"
        '
        'DRANZ
        '
        Appearance317.BackColor = System.Drawing.SystemColors.Window
        Appearance317.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance317
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance318.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance318.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance318.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance318.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance318
        Appearance319.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance319
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance320.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance320.BackColor2 = System.Drawing.SystemColors.Control
        Appearance320.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance320.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance320
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance321.BackColor = System.Drawing.SystemColors.Window
        Appearance321.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance321
        Appearance322.BackColor = System.Drawing.SystemColors.Highlight
        Appearance322.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance322
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance323.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance323
        Appearance324.BorderColor = System.Drawing.Color.Silver
        Appearance324.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance324
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance325.BackColor = System.Drawing.SystemColors.Control
        Appearance325.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance325.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance325.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance325.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance325
        Appearance326.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance326
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance327.BackColor = System.Drawing.SystemColors.Window
        Appearance327.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance327
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance328.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance328
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(346, 189)
        Me.DRANZ.TabIndex = 501
        Me.DRANZ.Visible = False
        '
        'SPLITTER_HL3
        '
        Me.SPLITTER_HL3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HL3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HL3.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HL3.Name = "SPLITTER_HL3"
        Me.SPLITTER_HL3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HL3.Panel1
        '
        Me.SPLITTER_HL3.Panel1.Controls.Add(Me.SPLITTER_HL4)
        '
        'SPLITTER_HL3.Panel2
        '
        Me.SPLITTER_HL3.Panel2.Controls.Add(Me.RTF_LANG)
        Me.SPLITTER_HL3.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HL3.Size = New System.Drawing.Size(399, 209)
        Me.SPLITTER_HL3.SplitterDistance = 80
        Me.SPLITTER_HL3.TabIndex = 0
        '
        'SPLITTER_HL4
        '
        Me.SPLITTER_HL4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HL4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HL4.Location = New System.Drawing.Point(-2, 5)
        Me.SPLITTER_HL4.Name = "SPLITTER_HL4"
        '
        'SPLITTER_HL4.Panel1
        '
        Me.SPLITTER_HL4.Panel1.Controls.Add(Me.KURZ)
        '
        'SPLITTER_HL4.Panel2
        '
        Me.SPLITTER_HL4.Panel2.Controls.Add(Me.NOTIZ)
        Me.SPLITTER_HL4.Size = New System.Drawing.Size(396, 70)
        Me.SPLITTER_HL4.SplitterDistance = 196
        Me.SPLITTER_HL4.TabIndex = 882
        '
        'NOTIZ
        '
        Appearance329.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance329.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance329
        Me.NOTIZ.AutoSize = False
        Me.NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NOTIZ.iBSAutoSelect = False
        Me.NOTIZ.iBSFNr = 0
        Me.NOTIZ.iBSMerkmal01 = Nothing
        Me.NOTIZ.iBSMerkmal02 = Nothing
        Me.NOTIZ.iBSPruefStatus = Nothing
        Me.NOTIZ.iBSSMOD_ok = False
        Me.NOTIZ.Location = New System.Drawing.Point(0, 0)
        Me.NOTIZ.Margin = New System.Windows.Forms.Padding(4)
        Me.NOTIZ.Multiline = True
        Me.NOTIZ.Name = "NOTIZ"
        Me.NOTIZ.ReadOnly = True
        Me.NOTIZ.Size = New System.Drawing.Size(194, 68)
        Me.NOTIZ.TabIndex = 257
        '
        'RTF_LANG
        '
        Me.RTF_LANG.Location = New System.Drawing.Point(0, 0)
        Me.RTF_LANG.Name = "RTF_LANG"
        Me.RTF_LANG.Size = New System.Drawing.Size(119, 72)
        Me.RTF_LANG.TabIndex = 300
        Me.RTF_LANG.Text = ""
        Me.RTF_LANG.Visible = False
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance330.BackColor = System.Drawing.Color.White
        Appearance330.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance330
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.iBSAutoSelect = False
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = True
        Me.LANG.Size = New System.Drawing.Size(325, 104)
        Me.LANG.TabIndex = 255
        '
        'SPLITTER_VRE
        '
        Me.SPLITTER_VRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VRE.Name = "SPLITTER_VRE"
        '
        'SPLITTER_VRE.Panel1
        '
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.SPLITTER_HMI)
        '
        'SPLITTER_VRE.Panel2
        '
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.SPLITTER_HRE)
        Me.SPLITTER_VRE.Size = New System.Drawing.Size(850, 813)
        Me.SPLITTER_VRE.SplitterDistance = 749
        Me.SPLITTER_VRE.TabIndex = 0
        '
        'SPLITTER_HMI
        '
        Me.SPLITTER_HMI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HMI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HMI.Name = "SPLITTER_HMI"
        Me.SPLITTER_HMI.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HMI.Panel1
        '
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.RBANZ)
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.PIBOX)
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.MEANZ)
        '
        'SPLITTER_HMI.Panel2
        '
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.DD_TERM)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_113)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.KURZ1)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_FNR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LB_Formel)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.BLATT_T01)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_ADRESSE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.DD_KTR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_V05)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_V04)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_V03)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_V02)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_V01)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_GS_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_BL_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_LV_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_ME)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_BLATT)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.BLATT)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.FOR_AUF)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.FNR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.R05)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.E05)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.R02)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.R03)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.R04)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.E04)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.E03)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.E02)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.R01)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.E01)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_OZ)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_KOM_9)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_FAKTOR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_KZ)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_TERM)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.TP)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LB_Umsatz)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.GP)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.EP_FAK)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.GS_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.BL_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LV_MENGE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.TERM)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.FAKTOR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.KZ)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.KOM_9)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.ADRESSE)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ME)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.GroupBox1)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_POS)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_IND)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ST1)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ST2)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ST3)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ST4)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ST5)
        Me.SPLITTER_HMI.Size = New System.Drawing.Size(749, 813)
        Me.SPLITTER_HMI.SplitterDistance = 600
        Me.SPLITTER_HMI.TabIndex = 2
        Me.SPLITTER_HMI.TabStop = False
        '
        'RBANZ
        '
        Appearance331.BackColor = System.Drawing.SystemColors.Window
        Appearance331.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RBANZ.DisplayLayout.Appearance = Appearance331
        Me.RBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance332.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance332.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance332.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance332.BorderColor = System.Drawing.SystemColors.Window
        Me.RBANZ.DisplayLayout.GroupByBox.Appearance = Appearance332
        Appearance333.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance333
        Me.RBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance334.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance334.BackColor2 = System.Drawing.SystemColors.Control
        Appearance334.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance334.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance334
        Me.RBANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.RBANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance335.BackColor = System.Drawing.SystemColors.Window
        Appearance335.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance335
        Appearance336.BackColor = System.Drawing.SystemColors.Highlight
        Appearance336.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance336
        Me.RBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance337.BackColor = System.Drawing.SystemColors.Window
        Me.RBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance337
        Appearance338.BorderColor = System.Drawing.Color.Silver
        Appearance338.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RBANZ.DisplayLayout.Override.CellAppearance = Appearance338
        Me.RBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RBANZ.DisplayLayout.Override.CellPadding = 0
        Appearance339.BackColor = System.Drawing.SystemColors.Control
        Appearance339.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance339.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance339.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance339.BorderColor = System.Drawing.SystemColors.Window
        Me.RBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance339
        Appearance340.TextHAlignAsString = "Left"
        Me.RBANZ.DisplayLayout.Override.HeaderAppearance = Appearance340
        Me.RBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
    End Sub

End Class
