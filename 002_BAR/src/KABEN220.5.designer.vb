Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer generierter Code"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GB_PROJEKT.Controls.Add(Me.LV_MENGE)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.Controls.Add(Me.H_ME)
        Me.GB_PROJEKT.Controls.Add(Me.H_ST2)
        Me.GB_PROJEKT.Controls.Add(Me.LB_LV)
        Me.GB_PROJEKT.Controls.Add(Me.H_ST5)
        Me.GB_PROJEKT.Controls.Add(Me.H_ST4)
        Me.GB_PROJEKT.Controls.Add(Me.H_ST3)
        Me.GB_PROJEKT.Controls.Add(Me.H_ST1)
        Me.GB_PROJEKT.Controls.Add(Me.H_IND)
        Me.GB_PROJEKT.Controls.Add(Me.H_POS)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(5, 4)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1258, 80)
        Me.GB_PROJEKT.TabIndex = 289
        '
        'H_PA
        '
        Me.H_PA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_PA.AutoSize = False
        Me.H_PA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_PA.Location = New System.Drawing.Point(485, 45)
        Me.H_PA.Name = "H_PA"
        Me.H_PA.Size = New System.Drawing.Size(10, 25)
        Me.H_PA.TabIndex = 891
        Me.H_PA.WordWrap = False
        '
        'LB_EP_ZIEL2
        '
        Me.LB_EP_ZIEL2.iBSMerkmal01 = Nothing
        Me.LB_EP_ZIEL2.iBSMerkmal02 = Nothing
        Me.LB_EP_ZIEL2.Location = New System.Drawing.Point(842, 46)
        Me.LB_EP_ZIEL2.Name = "LB_EP_ZIEL2"
        Me.LB_EP_ZIEL2.Size = New System.Drawing.Size(10, 25)
        Me.LB_EP_ZIEL2.TabIndex = 890
        Me.LB_EP_ZIEL2.Text = "< Ziel-EP >"
        Me.LB_EP_ZIEL2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GP_ZIEL2
        '
        Me.GP_ZIEL2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.TextHAlignAsString = "Right"
        Me.GP_ZIEL2.Appearance = Appearance37
        Me.GP_ZIEL2.AutoSize = False
        Me.GP_ZIEL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GP_ZIEL2.Location = New System.Drawing.Point(891, 45)
        Me.GP_ZIEL2.Name = "GP_ZIEL2"
        Me.GP_ZIEL2.ReadOnly = True
        Me.GP_ZIEL2.Size = New System.Drawing.Size(10, 25)
        Me.GP_ZIEL2.TabIndex = 882
        Me.GP_ZIEL2.TabStop = False
        Me.GP_ZIEL2.WordWrap = False
        '
        'LB_VA
        '
        Me.LB_VA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_VA.iBSMerkmal01 = Nothing
        Me.LB_VA.iBSMerkmal02 = Nothing
        Me.LB_VA.Location = New System.Drawing.Point(463, 44)
        Me.LB_VA.Name = "LB_VA"
        Me.LB_VA.Size = New System.Drawing.Size(10, 25)
        Me.LB_VA.TabIndex = 888
        Me.LB_VA.Text = "VA Menge"
        Me.LB_VA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'H_NEP
        '
        Me.H_NEP.AutoSize = False
        Me.H_NEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NEP.iBSAutoSelect = False
        Me.H_NEP.iBSFNr = 0
        Me.H_NEP.iBSMerkmal01 = Nothing
        Me.H_NEP.iBSMerkmal02 = Nothing
        Me.H_NEP.iBSPruefStatus = Nothing
        Me.H_NEP.iBSSMOD_ok = False
        Me.H_NEP.Location = New System.Drawing.Point(407, 12)
        Me.H_NEP.MaxLength = 4
        Me.H_NEP.Name = "H_NEP"
        Me.H_NEP.ReadOnly = True
        Me.H_NEP.Size = New System.Drawing.Size(20, 25)
        Me.H_NEP.TabIndex = 880
        Me.H_NEP.TabStop = False
        Me.H_NEP.Visible = False
        '
        'DD_ME
        '
        Me.DD_ME.AutoSize = False
        Me.DD_ME.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_ME.DisplayLayout.Appearance = Appearance38
        Me.DD_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ME.DisplayLayout.GroupByBox.Appearance = Appearance39
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
        Me.DD_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance41.BackColor2 = System.Drawing.SystemColors.Control
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
        Me.DD_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.DD_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Me.DD_ME.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_ME.DisplayLayout.Override.CellAppearance = Appearance45
        Me.DD_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_ME.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance47.TextHAlignAsString = "Left"
        Me.DD_ME.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.DD_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.DD_ME.DisplayLayout.Override.RowAppearance = Appearance48
        Me.DD_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.DD_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_ME.iBSMerkmal01 = Nothing
        Me.DD_ME.iBSMerkmal02 = Nothing
        Me.DD_ME.Location = New System.Drawing.Point(594, 12)
        Me.DD_ME.MaxLength = 4
        Me.DD_ME.Name = "DD_ME"
        Me.DD_ME.Size = New System.Drawing.Size(70, 25)
        Me.DD_ME.TabIndex = 286
        Me.DD_ME.Visible = False
        '
        'H_ME
        '
        Me.H_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_ME.AutoSize = False
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSAutoSelect = False
        Me.H_ME.iBSFNr = 0
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.iBSPruefStatus = Nothing
        Me.H_ME.iBSSMOD_ok = False
        Me.H_ME.Location = New System.Drawing.Point(673, 45)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.ReadOnly = True
        Me.H_ME.Size = New System.Drawing.Size(60, 25)
        Me.H_ME.TabIndex = 871
        Me.H_ME.TabStop = False
        '
        'H_ST2
        '
        Me.H_ST2.AutoSize = False
        Me.H_ST2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST2.iBSAutoSelect = False
        Me.H_ST2.iBSFNr = 0
        Me.H_ST2.iBSMerkmal01 = Nothing
        Me.H_ST2.iBSMerkmal02 = Nothing
        Me.H_ST2.iBSPruefStatus = Nothing
        Me.H_ST2.iBSSMOD_ok = False
        Me.H_ST2.Location = New System.Drawing.Point(127, 44)
        Me.H_ST2.MaxLength = 3
        Me.H_ST2.Name = "H_ST2"
        Me.H_ST2.Size = New System.Drawing.Size(40, 25)
        Me.H_ST2.TabIndex = 3
        '
        'LB_LV
        '
        Me.LB_LV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_LV.iBSMerkmal01 = Nothing
        Me.LB_LV.iBSMerkmal02 = Nothing
        Me.LB_LV.Location = New System.Drawing.Point(488, 44)
        Me.LB_LV.Name = "LB_LV"
        Me.LB_LV.Size = New System.Drawing.Size(80, 25)
        Me.LB_LV.TabIndex = 268
        Me.LB_LV.Text = "LV Menge"
        Me.LB_LV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'H_ST5
        '
        Me.H_ST5.AutoSize = False
        Me.H_ST5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST5.iBSAutoSelect = False
        Me.H_ST5.iBSFNr = 0
        Me.H_ST5.iBSMerkmal01 = Nothing
        Me.H_ST5.iBSMerkmal02 = Nothing
        Me.H_ST5.iBSPruefStatus = Nothing
        Me.H_ST5.iBSSMOD_ok = False
        Me.H_ST5.Location = New System.Drawing.Point(7, 44)
        Me.H_ST5.MaxLength = 3
        Me.H_ST5.Name = "H_ST5"
        Me.H_ST5.Size = New System.Drawing.Size(40, 25)
        Me.H_ST5.TabIndex = 0
        '
        'H_ST4
        '
        Me.H_ST4.AutoSize = False
        Me.H_ST4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST4.iBSAutoSelect = False
        Me.H_ST4.iBSFNr = 0
        Me.H_ST4.iBSMerkmal01 = Nothing
        Me.H_ST4.iBSMerkmal02 = Nothing
        Me.H_ST4.iBSPruefStatus = Nothing
        Me.H_ST4.iBSSMOD_ok = False
        Me.H_ST4.Location = New System.Drawing.Point(47, 44)
        Me.H_ST4.MaxLength = 3
        Me.H_ST4.Name = "H_ST4"
        Me.H_ST4.Size = New System.Drawing.Size(40, 25)
        Me.H_ST4.TabIndex = 1
        '
        'H_ST3
        '
        Me.H_ST3.AutoSize = False
        Me.H_ST3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST3.iBSAutoSelect = False
        Me.H_ST3.iBSFNr = 0
        Me.H_ST3.iBSMerkmal01 = Nothing
        Me.H_ST3.iBSMerkmal02 = Nothing
        Me.H_ST3.iBSPruefStatus = Nothing
        Me.H_ST3.iBSSMOD_ok = False
        Me.H_ST3.Location = New System.Drawing.Point(87, 44)
        Me.H_ST3.MaxLength = 3
        Me.H_ST3.Name = "H_ST3"
        Me.H_ST3.Size = New System.Drawing.Size(40, 25)
        Me.H_ST3.TabIndex = 2
        '
        'H_ST1
        '
        Me.H_ST1.AutoSize = False
        Me.H_ST1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST1.iBSAutoSelect = False
        Me.H_ST1.iBSFNr = 0
        Me.H_ST1.iBSMerkmal01 = Nothing
        Me.H_ST1.iBSMerkmal02 = Nothing
        Me.H_ST1.iBSPruefStatus = Nothing
        Me.H_ST1.iBSSMOD_ok = False
        Me.H_ST1.Location = New System.Drawing.Point(167, 44)
        Me.H_ST1.MaxLength = 3
        Me.H_ST1.Name = "H_ST1"
        Me.H_ST1.Size = New System.Drawing.Size(40, 25)
        Me.H_ST1.TabIndex = 4
        '
        'H_IND
        '
        Me.H_IND.AcceptsReturn = True
        Me.H_IND.AutoSize = False
        Me.H_IND.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_IND.iBSAutoSelect = False
        Me.H_IND.iBSFNr = 0
        Me.H_IND.iBSMerkmal01 = Nothing
        Me.H_IND.iBSMerkmal02 = Nothing
        Me.H_IND.iBSPruefStatus = Nothing
        Me.H_IND.iBSSMOD_ok = False
        Me.H_IND.Location = New System.Drawing.Point(327, 44)
        Me.H_IND.MaxLength = 3
        Me.H_IND.Name = "H_IND"
        Me.H_IND.Size = New System.Drawing.Size(40, 25)
        Me.H_IND.TabIndex = 6
        '
        'H_POS
        '
        Me.H_POS.AcceptsReturn = True
        Me.H_POS.AutoSize = False
        Me.H_POS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_POS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_POS.iBSAutoSelect = False
        Me.H_POS.iBSFNr = 0
        Me.H_POS.iBSMerkmal01 = Nothing
        Me.H_POS.iBSMerkmal02 = Nothing
        Me.H_POS.iBSPruefStatus = Nothing
        Me.H_POS.iBSSMOD_ok = False
        Me.H_POS.Location = New System.Drawing.Point(207, 44)
        Me.H_POS.MaxLength = 8
        Me.H_POS.Name = "H_POS"
        Me.H_POS.Size = New System.Drawing.Size(120, 25)
        Me.H_POS.TabIndex = 5
        '
        'SPLITTER_VLI
        '
        Me.SPLITTER_VLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VLI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VLI.Location = New System.Drawing.Point(5, 90)
        Me.SPLITTER_VLI.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VLI.Name = "SPLITTER_VLI"
        '
        'SPLITTER_VLI.Panel1
        '
        Me.SPLITTER_VLI.Panel1.Controls.Add(Me.SPLITTER_HL2)
        '
        'SPLITTER_VLI.Panel2
        '
        Me.SPLITTER_VLI.Panel2.Controls.Add(Me.SPLITTER_VRE)
        Me.SPLITTER_VLI.Size = New System.Drawing.Size(1267, 762)
        Me.SPLITTER_VLI.SplitterDistance = 404
        Me.SPLITTER_VLI.SplitterWidth = 5
        Me.SPLITTER_VLI.TabIndex = 288
        Me.SPLITTER_VLI.TabStop = False
        '
        'SPLITTER_HL2
        '
        Me.SPLITTER_HL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HL2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HL2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HL2.Name = "SPLITTER_HL2"
        Me.SPLITTER_HL2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HL2.Panel1
        '
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.FIANZ)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.OZANZ)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.DRANZ)
        '
        'SPLITTER_HL2.Panel2
        '
        Me.SPLITTER_HL2.Panel2.Controls.Add(Me.SPLITTER_HL3)
        Me.SPLITTER_HL2.Size = New System.Drawing.Size(404, 762)
        Me.SPLITTER_HL2.SplitterDistance = 374
        Me.SPLITTER_HL2.TabIndex = 501
        '
        'FIANZ
        '
        Me.FIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FIANZ.DisplayLayout.Appearance = Appearance50
        Me.FIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.FIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.FIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FIANZ.DisplayLayout.Override.CellAppearance = Appearance57
        Me.FIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.FIANZ.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.FIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.FIANZ.DisplayLayout.Override.RowAppearance = Appearance60
        Me.FIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.FIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FIANZ.iBSHilfe_Einsprung = Nothing
        Me.FIANZ.iBSMerkmal01 = Nothing
        Me.FIANZ.iBSMerkmal02 = Nothing
        Me.FIANZ.Location = New System.Drawing.Point(163, 141)
        Me.FIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FIANZ.Name = "FIANZ"
        Me.FIANZ.Size = New System.Drawing.Size(203, 127)
        Me.FIANZ.TabIndex = 502
        Me.FIANZ.Visible = False
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance62
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance63
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance64
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance65.BackColor2 = System.Drawing.SystemColors.Control
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance65
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance66
        Appearance67.BackColor = System.Drawing.SystemColors.Highlight
        Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance67
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance68
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance69
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance70.BackColor = System.Drawing.SystemColors.Control
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance70
        Appearance71.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance72
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(1, 5)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(206, 291)
        Me.OZANZ.TabIndex = 501
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance74
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance75.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance75
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance76
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance77.BackColor2 = System.Drawing.SystemColors.Control
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance77
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance78
        Appearance79.BackColor = System.Drawing.SystemColors.Highlight
        Appearance79.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance79
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance80
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Appearance81.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance81
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance82.BackColor = System.Drawing.SystemColors.Control
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance82
        Appearance83.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance83
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance84
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance85.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance85
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(337, 127)
        Me.DRANZ.TabIndex = 309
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
        Me.SPLITTER_HL3.Panel1.Controls.Add(Me.GP_ZIEL)
        Me.SPLITTER_HL3.Panel1.Controls.Add(Me.GroupBox3)
        Me.SPLITTER_HL3.Panel1.Controls.Add(Me.LB_EP_ZIEL)
        Me.SPLITTER_HL3.Panel1.Controls.Add(Me.EP_ZIEL)
        '
        'SPLITTER_HL3.Panel2
        '
        Me.SPLITTER_HL3.Panel2.Controls.Add(Me.RTF_TEXT)
        Me.SPLITTER_HL3.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HL3.Size = New System.Drawing.Size(404, 384)
        Me.SPLITTER_HL3.SplitterDistance = 222
        Me.SPLITTER_HL3.TabIndex = 0
        '
        'SPLITTER_HL4
        '
        Me.SPLITTER_HL4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HL4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HL4.Location = New System.Drawing.Point(0, 55)
        Me.SPLITTER_HL4.Name = "SPLITTER_HL4"
        '
        'SPLITTER_HL4.Panel1
        '
        Me.SPLITTER_HL4.Panel1.Controls.Add(Me.KURZ)
        '
        'SPLITTER_HL4.Panel2
        '
        Me.SPLITTER_HL4.Panel2.Controls.Add(Me.NOTIZ)
        Me.SPLITTER_HL4.Size = New System.Drawing.Size(402, 165)
        Me.SPLITTER_HL4.SplitterDistance = 200
        Me.SPLITTER_HL4.TabIndex = 881
        '
        'NOTIZ
        '
        Appearance86.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance86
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
        Me.NOTIZ.Size = New System.Drawing.Size(196, 163)
        Me.NOTIZ.TabIndex = 11
        '
        'GP_ZIEL
        '
        Me.GP_ZIEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance87.TextHAlignAsString = "Right"
        Me.GP_ZIEL.Appearance = Appearance87
        Me.GP_ZIEL.AutoSize = False
        Me.GP_ZIEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GP_ZIEL.Location = New System.Drawing.Point(207, 11)
        Me.GP_ZIEL.Name = "GP_ZIEL"
        Me.GP_ZIEL.ReadOnly = True
        Me.GP_ZIEL.Size = New System.Drawing.Size(180, 25)
        Me.GP_ZIEL.TabIndex = 879
        Me.GP_ZIEL.TabStop = False
        Me.GP_ZIEL.WordWrap = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 3)
        Me.GroupBox3.TabIndex = 854
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "0"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 96)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(426, 3)
        Me.GroupBox5.TabIndex = 855
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "0"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(426, 3)
        Me.GroupBox6.TabIndex = 852
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "GroupBox6"
        '
        'LB_EP_ZIEL
        '
        Me.LB_EP_ZIEL.iBSMerkmal01 = Nothing
        Me.LB_EP_ZIEL.iBSMerkmal02 = Nothing
        Me.LB_EP_ZIEL.Location = New System.Drawing.Point(7, 11)
        Me.LB_EP_ZIEL.Name = "LB_EP_ZIEL"
        Me.LB_EP_ZIEL.Size = New System.Drawing.Size(80, 25)
        Me.LB_EP_ZIEL.TabIndex = 874
        Me.LB_EP_ZIEL.Text = "Ziel-EP"
        Me.LB_EP_ZIEL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EP_ZIEL
        '
        Appearance88.TextHAlignAsString = "Right"
        Me.EP_ZIEL.Appearance = Appearance88
        Me.EP_ZIEL.AutoSize = False
        Me.EP_ZIEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_ZIEL.Location = New System.Drawing.Point(87, 11)
        Me.EP_ZIEL.Name = "EP_ZIEL"
        Me.EP_ZIEL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EP_ZIEL.Size = New System.Drawing.Size(120, 25)
        Me.EP_ZIEL.TabIndex = 10
        Me.EP_ZIEL.WordWrap = False
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.Size = New System.Drawing.Size(119, 72)
        Me.RTF_TEXT.TabIndex = 300
        Me.RTF_TEXT.Text = ""
        Me.RTF_TEXT.Visible = False
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    End Sub

#End Region
End Class
