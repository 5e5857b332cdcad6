Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm


    '-------SEITE 4 --------
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KADFA900))
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance89.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance89.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance89.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.GroupByBox.Appearance = Appearance89
        Appearance90.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance90
        Me.DD_USER.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance91.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance91.BackColor2 = System.Drawing.SystemColors.Control
        Appearance91.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance91.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER.DisplayLayout.GroupByBox.PromptAppearance = Appearance91
        Me.DD_USER.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER.DisplayLayout.MaxRowScrollRegions = 1
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER.DisplayLayout.Override.ActiveCellAppearance = Appearance92
        Appearance93.BackColor = System.Drawing.SystemColors.Highlight
        Appearance93.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER.DisplayLayout.Override.ActiveRowAppearance = Appearance93
        Me.DD_USER.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance94.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.Override.CardAreaAppearance = Appearance94
        Appearance95.BorderColor = System.Drawing.Color.Silver
        Appearance95.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER.DisplayLayout.Override.CellAppearance = Appearance95
        Me.DD_USER.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER.DisplayLayout.Override.CellPadding = 0
        Appearance96.BackColor = System.Drawing.SystemColors.Control
        Appearance96.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance96.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance96.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance96.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.Override.GroupByRowAppearance = Appearance96
        Appearance97.TextHAlignAsString = "Left"
        Me.DD_USER.DisplayLayout.Override.HeaderAppearance = Appearance97
        Me.DD_USER.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Appearance98.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER.DisplayLayout.Override.RowAppearance = Appearance98
        Me.DD_USER.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance99.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER.DisplayLayout.Override.TemplateAddRowAppearance = Appearance99
        Me.DD_USER.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER.iBSMerkmal01 = Nothing
        Me.DD_USER.iBSMerkmal02 = Nothing
        Me.DD_USER.Location = New System.Drawing.Point(91, 18)
        Me.DD_USER.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER.Name = "DD_USER"
        Me.DD_USER.Size = New System.Drawing.Size(234, 25)
        Me.DD_USER.TabIndex = 1
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.PR_GRUPPE_N)
        Me.GB_PROJEKT.Controls.Add(Me.IBSLabel1)
        Me.GB_PROJEKT.Controls.Add(Me.PR_GRUPPE)
        Me.GB_PROJEKT.Controls.Add(Me.DD_STA5)
        Me.GB_PROJEKT.Controls.Add(Me.DD_STA4)
        Me.GB_PROJEKT.Controls.Add(Me.DD_STA3)
        Me.GB_PROJEKT.Controls.Add(Me.DD_STA2)
        Me.GB_PROJEKT.Controls.Add(Me.DD_STA1)
        Me.GB_PROJEKT.Controls.Add(Me.IBSLabel6)
        Me.GB_PROJEKT.Controls.Add(Me.PR_BIS5)
        Me.GB_PROJEKT.Controls.Add(Me.PR_VON5)
        Me.GB_PROJEKT.Controls.Add(Me.PR_BIS4)
        Me.GB_PROJEKT.Controls.Add(Me.PR_VON4)
        Me.GB_PROJEKT.Controls.Add(Me.PR_BIS3)
        Me.GB_PROJEKT.Controls.Add(Me.PR_VON3)
        Me.GB_PROJEKT.Controls.Add(Me.PR_BIS2)
        Me.GB_PROJEKT.Controls.Add(Me.PR_VON2)
        Me.GB_PROJEKT.Controls.Add(Me.CB_KA)
        Me.GB_PROJEKT.Controls.Add(Me.PR_BIS1)
        Me.GB_PROJEKT.Controls.Add(Me.KUBEZ1_Label)
        Me.GB_PROJEKT.Controls.Add(Me.PR_VON1)
        Me.GB_PROJEKT.Location = New System.Drawing.Point(371, 70)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Size = New System.Drawing.Size(676, 141)
        Me.GB_PROJEKT.TabIndex = 2
        Me.GB_PROJEKT.TabStop = False
        Me.GB_PROJEKT.Text = "Projektfilter"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 27)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(105, 25)
        Me.IBSLabel1.TabIndex = 319
        Me.IBSLabel1.Text = "Projektgruppe"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(10, 77)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(109, 25)
        Me.IBSLabel6.TabIndex = 307
        Me.IBSLabel6.Text = "Projektstatus"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KUBEZ1_Label
        '
        Me.KUBEZ1_Label.iBSMerkmal01 = Nothing
        Me.KUBEZ1_Label.iBSMerkmal02 = Nothing
        Me.KUBEZ1_Label.Location = New System.Drawing.Point(9, 52)
        Me.KUBEZ1_Label.Name = "KUBEZ1_Label"
        Me.KUBEZ1_Label.Size = New System.Drawing.Size(105, 25)
        Me.KUBEZ1_Label.TabIndex = 294
        Me.KUBEZ1_Label.Text = "Projekt Von/Bis"
        Me.KUBEZ1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_FARBE
        '
        Me.GB_FARBE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_FARBE.Controls.Add(Me.B_PDFVIEWER)
        Me.GB_FARBE.Controls.Add(Me.PDFVIEWER)
        Me.GB_FARBE.Controls.Add(Me.LB_PDFVIEWER)
        Me.GB_FARBE.Controls.Add(Me.CB_PAK)
        Me.GB_FARBE.Controls.Add(Me.CB_UPB)
        Me.GB_FARBE.Controls.Add(Me.FELD_UPB)
        Me.GB_FARBE.Controls.Add(Me.B_UPB_H)
        Me.GB_FARBE.Controls.Add(Me.B_UPB_V)
        Me.GB_FARBE.Controls.Add(Me.FELD_STATUS)
        Me.GB_FARBE.Controls.Add(Me.GRID_ZA)
        Me.GB_FARBE.Controls.Add(Me.GRID3_Z1)
        Me.GB_FARBE.Controls.Add(Me.GRID2_Z2)
        Me.GB_FARBE.Controls.Add(Me.GRID2_Z1)
        Me.GB_FARBE.Controls.Add(Me.GRID1_Z3)
        Me.GB_FARBE.Controls.Add(Me.GRID1_Z2)
        Me.GB_FARBE.Controls.Add(Me.GRID1_Z1)
        Me.GB_FARBE.Controls.Add(Me.FELD_HIS)
        Me.GB_FARBE.Controls.Add(Me.FELD_HIG)
        Me.GB_FARBE.Controls.Add(Me.FELD_HIR)
        Me.GB_FARBE.Controls.Add(Me.FELD_HIL)
        Me.GB_FARBE.Controls.Add(Me.FELD_NOTIZ)
        Me.GB_FARBE.Controls.Add(Me.FELD_PRO)
        Me.GB_FARBE.Controls.Add(Me.FELD_WIF)
        Me.GB_FARBE.Controls.Add(Me.FELD_ANZ)
        Me.GB_FARBE.Controls.Add(Me.FELD_AKT)
        Me.GB_FARBE.Controls.Add(Me.F8_TASTE)
        Me.GB_FARBE.Controls.Add(Me.OZANZ)
        Me.GB_FARBE.Controls.Add(Me.SAANZ)
        Me.GB_FARBE.Controls.Add(Me.B_HIR_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID3_Z1_H)
        Me.GB_FARBE.Controls.Add(Me.F7_TASTE)
        Me.GB_FARBE.Controls.Add(Me.B_HIG_V)
        Me.GB_FARBE.Controls.Add(Me.B_HIL_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID3_Z1_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID_ZA_V)
        Me.GB_FARBE.Controls.Add(Me.B_SAANZ_H)
        Me.GB_FARBE.Controls.Add(Me.B_ANZ_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z1_V)
        Me.GB_FARBE.Controls.Add(Me.B_NOTIZ_V)
        Me.GB_FARBE.Controls.Add(Me.B_AKT_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID2_Z2_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID_ZA_H)
        Me.GB_FARBE.Controls.Add(Me.B_SAANZ_V)
        Me.GB_FARBE.Controls.Add(Me.B_WIF_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z1_H)
        Me.GB_FARBE.Controls.Add(Me.B_PRO_V)
        Me.GB_FARBE.Controls.Add(Me.B_AKT_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID2_Z2_V)
        Me.GB_FARBE.Controls.Add(Me.B_OZANZ_H)
        Me.GB_FARBE.Controls.Add(Me.B_F12_V)
        Me.GB_FARBE.Controls.Add(Me.B_STATUS_H)
        Me.GB_FARBE.Controls.Add(Me.B_PRO_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z2_V)
        Me.GB_FARBE.Controls.Add(Me.B_WIF_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID2_Z1_H)
        Me.GB_FARBE.Controls.Add(Me.B_OZANZ_V)
        Me.GB_FARBE.Controls.Add(Me.B_F12_H)
        Me.GB_FARBE.Controls.Add(Me.B_STATUS_V)
        Me.GB_FARBE.Controls.Add(Me.B_NOTIZ_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z2_H)
        Me.GB_FARBE.Controls.Add(Me.B_ANZ_V)
        Me.GB_FARBE.Controls.Add(Me.B_GRID2_Z1_V)
        Me.GB_FARBE.Controls.Add(Me.B_HIS_H)
        Me.GB_FARBE.Controls.Add(Me.B_F7_V)
        Me.GB_FARBE.Controls.Add(Me.B_HIL_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z3_V)
        Me.GB_FARBE.Controls.Add(Me.B_HIS_V)
        Me.GB_FARBE.Controls.Add(Me.B_F7_H)
        Me.GB_FARBE.Controls.Add(Me.B_F8_H)
        Me.GB_FARBE.Controls.Add(Me.B_HIR_H)
        Me.GB_FARBE.Controls.Add(Me.B_GRID1_Z3_H)
        Me.GB_FARBE.Controls.Add(Me.B_F8_V)
        Me.GB_FARBE.Controls.Add(Me.F12_TASTE)
        Me.GB_FARBE.Controls.Add(Me.B_HIG_H)
        Me.GB_FARBE.Location = New System.Drawing.Point(4, 385)
        Me.GB_FARBE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FARBE.Name = "GB_FARBE"
        Me.GB_FARBE.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_FARBE.Size = New System.Drawing.Size(1252, 359)
        Me.GB_FARBE.TabIndex = 1
        Me.GB_FARBE.TabStop = False
        Me.GB_FARBE.Text = "Farbeinstellungen"
        '
        'LB_PDFVIEWER
        '
        Me.LB_PDFVIEWER.iBSMerkmal01 = Nothing
        Me.LB_PDFVIEWER.iBSMerkmal02 = Nothing
        Me.LB_PDFVIEWER.Location = New System.Drawing.Point(7, 319)
        Me.LB_PDFVIEWER.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_PDFVIEWER.Name = "LB_PDFVIEWER"
        Me.LB_PDFVIEWER.Size = New System.Drawing.Size(265, 25)
        Me.LB_PDFVIEWER.TabIndex = 673
        Me.LB_PDFVIEWER.Text = "PDF Standardanzeigeprogramm"
        Me.LB_PDFVIEWER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FELD_UPB
        '
        Me.FELD_UPB.AutoSize = False
        Me.FELD_UPB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_UPB.iBSAutoSelect = False
        Me.FELD_UPB.iBSFNr = 0
        Me.FELD_UPB.iBSMerkmal01 = Nothing
        Me.FELD_UPB.iBSMerkmal02 = Nothing
        Me.FELD_UPB.iBSPruefStatus = Nothing
        Me.FELD_UPB.iBSSMOD_ok = False
        Me.FELD_UPB.Location = New System.Drawing.Point(371, 246)
        Me.FELD_UPB.MaxLength = 10
        Me.FELD_UPB.Name = "FELD_UPB"
        Me.FELD_UPB.Size = New System.Drawing.Size(200, 25)
        Me.FELD_UPB.TabIndex = 312
        Me.FELD_UPB.TabStop = False
        Me.FELD_UPB.Text = "Anzeige Fortschrittsbalken"
        Me.FELD_UPB.WordWrap = False
        '
        'B_UPB_H
        '
        Me.B_UPB_H.Location = New System.Drawing.Point(657, 246)
        Me.B_UPB_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_UPB_H.Name = "B_UPB_H"
        Me.B_UPB_H.Size = New System.Drawing.Size(40, 25)
        Me.B_UPB_H.TabIndex = 311
        Me.B_UPB_H.TabStop = False
        Me.B_UPB_H.Text = "H"
        Me.B_UPB_H.UseVisualStyleBackColor = True
        '
        'B_UPB_V
        '
        Me.B_UPB_V.Location = New System.Drawing.Point(619, 246)
        Me.B_UPB_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_UPB_V.Name = "B_UPB_V"
        Me.B_UPB_V.Size = New System.Drawing.Size(40, 25)
        Me.B_UPB_V.TabIndex = 310
        Me.B_UPB_V.TabStop = False
        Me.B_UPB_V.Text = "V"
        Me.B_UPB_V.UseVisualStyleBackColor = True
        '
        'FELD_STATUS
        '
        Me.FELD_STATUS.AutoSize = False
        Me.FELD_STATUS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_STATUS.iBSAutoSelect = False
        Me.FELD_STATUS.iBSFNr = 0
        Me.FELD_STATUS.iBSMerkmal01 = Nothing
        Me.FELD_STATUS.iBSMerkmal02 = Nothing
        Me.FELD_STATUS.iBSPruefStatus = Nothing
        Me.FELD_STATUS.iBSSMOD_ok = False
        Me.FELD_STATUS.Location = New System.Drawing.Point(371, 278)
        Me.FELD_STATUS.MaxLength = 10
        Me.FELD_STATUS.Name = "FELD_STATUS"
        Me.FELD_STATUS.Size = New System.Drawing.Size(245, 25)
        Me.FELD_STATUS.TabIndex = 309
        Me.FELD_STATUS.TabStop = False
        Me.FELD_STATUS.Text = "Anzeige der Statuszeile"
        Me.FELD_STATUS.WordWrap = False
        '
        'GRID_ZA
        '
        Me.GRID_ZA.AutoSize = False
        Me.GRID_ZA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID_ZA.iBSAutoSelect = False
        Me.GRID_ZA.iBSFNr = 0
        Me.GRID_ZA.iBSMerkmal01 = Nothing
        Me.GRID_ZA.iBSMerkmal02 = Nothing
        Me.GRID_ZA.iBSPruefStatus = Nothing
        Me.GRID_ZA.iBSSMOD_ok = False
        Me.GRID_ZA.Location = New System.Drawing.Point(715, 278)
        Me.GRID_ZA.MaxLength = 10
        Me.GRID_ZA.Name = "GRID_ZA"
        Me.GRID_ZA.Size = New System.Drawing.Size(265, 25)
        Me.GRID_ZA.TabIndex = 308
        Me.GRID_ZA.TabStop = False
        Me.GRID_ZA.Text = "Grid: Aktive Zeile"
        Me.GRID_ZA.WordWrap = False
        '
        'GRID3_Z1
        '
        Me.GRID3_Z1.AutoSize = False
        Me.GRID3_Z1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID3_Z1.iBSAutoSelect = False
        Me.GRID3_Z1.iBSFNr = 0
        Me.GRID3_Z1.iBSMerkmal01 = Nothing
        Me.GRID3_Z1.iBSMerkmal02 = Nothing
        Me.GRID3_Z1.iBSPruefStatus = Nothing
        Me.GRID3_Z1.iBSSMOD_ok = False
        Me.GRID3_Z1.Location = New System.Drawing.Point(715, 246)
        Me.GRID3_Z1.MaxLength = 10
        Me.GRID3_Z1.Name = "GRID3_Z1"
        Me.GRID3_Z1.Size = New System.Drawing.Size(265, 25)
        Me.GRID3_Z1.TabIndex = 307
        Me.GRID3_Z1.TabStop = False
        Me.GRID3_Z1.Text = "Hilfsgrid: Zeile 1"
        Me.GRID3_Z1.WordWrap = False
        '
        'GRID2_Z2
        '
        Me.GRID2_Z2.AutoSize = False
        Me.GRID2_Z2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID2_Z2.iBSAutoSelect = False
        Me.GRID2_Z2.iBSFNr = 0
        Me.GRID2_Z2.iBSMerkmal01 = Nothing
        Me.GRID2_Z2.iBSMerkmal02 = Nothing
        Me.GRID2_Z2.iBSPruefStatus = Nothing
        Me.GRID2_Z2.iBSSMOD_ok = False
        Me.GRID2_Z2.Location = New System.Drawing.Point(715, 182)
        Me.GRID2_Z2.MaxLength = 10
        Me.GRID2_Z2.Name = "GRID2_Z2"
        Me.GRID2_Z2.Size = New System.Drawing.Size(265, 25)
        Me.GRID2_Z2.TabIndex = 306
        Me.GRID2_Z2.TabStop = False
        Me.GRID2_Z2.Text = "Grid2: Zeile 2"
        Me.GRID2_Z2.WordWrap = False
        '
        'GRID2_Z1
        '
        Me.GRID2_Z1.AutoSize = False
        Me.GRID2_Z1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID2_Z1.iBSAutoSelect = False
        Me.GRID2_Z1.iBSFNr = 0
        Me.GRID2_Z1.iBSMerkmal01 = Nothing
        Me.GRID2_Z1.iBSMerkmal02 = Nothing
        Me.GRID2_Z1.iBSPruefStatus = Nothing
        Me.GRID2_Z1.iBSSMOD_ok = False
        Me.GRID2_Z1.Location = New System.Drawing.Point(715, 150)
        Me.GRID2_Z1.MaxLength = 10
        Me.GRID2_Z1.Name = "GRID2_Z1"
        Me.GRID2_Z1.Size = New System.Drawing.Size(265, 25)
        Me.GRID2_Z1.TabIndex = 301
        Me.GRID2_Z1.TabStop = False
        Me.GRID2_Z1.Text = "Grid2: Zeile 1"
        Me.GRID2_Z1.WordWrap = False
        '
        'GRID1_Z3
        '
        Me.GRID1_Z3.AutoSize = False
        Me.GRID1_Z3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID1_Z3.iBSAutoSelect = False
        Me.GRID1_Z3.iBSFNr = 0
        Me.GRID1_Z3.iBSMerkmal01 = Nothing
        Me.GRID1_Z3.iBSMerkmal02 = Nothing
        Me.GRID1_Z3.iBSPruefStatus = Nothing
        Me.GRID1_Z3.iBSSMOD_ok = False
        Me.GRID1_Z3.Location = New System.Drawing.Point(715, 86)
        Me.GRID1_Z3.MaxLength = 10
        Me.GRID1_Z3.Name = "GRID1_Z3"
        Me.GRID1_Z3.Size = New System.Drawing.Size(265, 25)
        Me.GRID1_Z3.TabIndex = 300
        Me.GRID1_Z3.TabStop = False
        Me.GRID1_Z3.Text = "Grid1: Zeile 3"
        Me.GRID1_Z3.WordWrap = False
        '
        'GRID1_Z2
        '
        Me.GRID1_Z2.AutoSize = False
        Me.GRID1_Z2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID1_Z2.iBSAutoSelect = False
        Me.GRID1_Z2.iBSFNr = 0
        Me.GRID1_Z2.iBSMerkmal01 = Nothing
        Me.GRID1_Z2.iBSMerkmal02 = Nothing
        Me.GRID1_Z2.iBSPruefStatus = Nothing
        Me.GRID1_Z2.iBSSMOD_ok = False
        Me.GRID1_Z2.Location = New System.Drawing.Point(715, 54)
        Me.GRID1_Z2.MaxLength = 10
        Me.GRID1_Z2.Name = "GRID1_Z2"
        Me.GRID1_Z2.Size = New System.Drawing.Size(265, 25)
        Me.GRID1_Z2.TabIndex = 299
        Me.GRID1_Z2.TabStop = False
        Me.GRID1_Z2.Text = "Grid1: Zeile 2"
        Me.GRID1_Z2.WordWrap = False
        '
        'GRID1_Z1
        '
        Me.GRID1_Z1.AutoSize = False
        Me.GRID1_Z1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRID1_Z1.iBSAutoSelect = False
        Me.GRID1_Z1.iBSFNr = 0
        Me.GRID1_Z1.iBSMerkmal01 = Nothing
        Me.GRID1_Z1.iBSMerkmal02 = Nothing
        Me.GRID1_Z1.iBSPruefStatus = Nothing
        Me.GRID1_Z1.iBSSMOD_ok = False
        Me.GRID1_Z1.Location = New System.Drawing.Point(715, 22)
        Me.GRID1_Z1.MaxLength = 10
        Me.GRID1_Z1.Name = "GRID1_Z1"
        Me.GRID1_Z1.Size = New System.Drawing.Size(265, 25)
        Me.GRID1_Z1.TabIndex = 298
        Me.GRID1_Z1.TabStop = False
        Me.GRID1_Z1.Text = "Grid1: Zeile 1"
        Me.GRID1_Z1.WordWrap = False
        '
        'FELD_HIS
        '
        Me.FELD_HIS.AutoSize = False
        Me.FELD_HIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_HIS.iBSAutoSelect = False
        Me.FELD_HIS.iBSFNr = 0
        Me.FELD_HIS.iBSMerkmal01 = Nothing
        Me.FELD_HIS.iBSMerkmal02 = Nothing
        Me.FELD_HIS.iBSPruefStatus = Nothing
        Me.FELD_HIS.iBSSMOD_ok = False
        Me.FELD_HIS.Location = New System.Drawing.Point(7, 278)
        Me.FELD_HIS.MaxLength = 10
        Me.FELD_HIS.Name = "FELD_HIS"
        Me.FELD_HIS.Size = New System.Drawing.Size(265, 25)
        Me.FELD_HIS.TabIndex = 305
        Me.FELD_HIS.TabStop = False
        Me.FELD_HIS.Text = "Anzeige von Hilfsfeldern [Schwarz auf Rot]"
        Me.FELD_HIS.WordWrap = False
        '
        'FELD_HIG
        '
        Me.FELD_HIG.AutoSize = False
        Me.FELD_HIG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_HIG.iBSAutoSelect = False
        Me.FELD_HIG.iBSFNr = 0
        Me.FELD_HIG.iBSMerkmal01 = Nothing
        Me.FELD_HIG.iBSMerkmal02 = Nothing
        Me.FELD_HIG.iBSPruefStatus = Nothing
        Me.FELD_HIG.iBSSMOD_ok = False
        Me.FELD_HIG.Location = New System.Drawing.Point(7, 246)
        Me.FELD_HIG.MaxLength = 10
        Me.FELD_HIG.Name = "FELD_HIG"
        Me.FELD_HIG.Size = New System.Drawing.Size(265, 25)
        Me.FELD_HIG.TabIndex = 304
        Me.FELD_HIG.TabStop = False
        Me.FELD_HIG.Text = "Anzeige von Hilfsfeldern [Gelb auf Grau]"
        Me.FELD_HIG.WordWrap = False
        '
        'FELD_HIR
        '
        Me.FELD_HIR.AutoSize = False
        Me.FELD_HIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_HIR.iBSAutoSelect = False
        Me.FELD_HIR.iBSFNr = 0
        Me.FELD_HIR.iBSMerkmal01 = Nothing
        Me.FELD_HIR.iBSMerkmal02 = Nothing
        Me.FELD_HIR.iBSPruefStatus = Nothing
        Me.FELD_HIR.iBSSMOD_ok = False
        Me.FELD_HIR.Location = New System.Drawing.Point(7, 214)
        Me.FELD_HIR.MaxLength = 10
        Me.FELD_HIR.Name = "FELD_HIR"
        Me.FELD_HIR.Size = New System.Drawing.Size(265, 25)
        Me.FELD_HIR.TabIndex = 303
        Me.FELD_HIR.TabStop = False
        Me.FELD_HIR.Text = "Anzeige von Hilfsfeldern [Rot auf Grau]"
        Me.FELD_HIR.WordWrap = False
        '
        'FELD_HIL
        '
        Me.FELD_HIL.AutoSize = False
        Me.FELD_HIL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_HIL.iBSAutoSelect = False
        Me.FELD_HIL.iBSFNr = 0
        Me.FELD_HIL.iBSMerkmal01 = Nothing
        Me.FELD_HIL.iBSMerkmal02 = Nothing
        Me.FELD_HIL.iBSPruefStatus = Nothing
        Me.FELD_HIL.iBSSMOD_ok = False
        Me.FELD_HIL.Location = New System.Drawing.Point(7, 182)
        Me.FELD_HIL.MaxLength = 10
        Me.FELD_HIL.Name = "FELD_HIL"
        Me.FELD_HIL.Size = New System.Drawing.Size(265, 25)
        Me.FELD_HIL.TabIndex = 302
        Me.FELD_HIL.TabStop = False
        Me.FELD_HIL.Text = "Anzeige von Hilfsfeldern [Blau auf Grau]"
        Me.FELD_HIL.WordWrap = False
        '
        'FELD_NOTIZ
        '
        Me.FELD_NOTIZ.AutoSize = False
        Me.FELD_NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_NOTIZ.iBSAutoSelect = False
        Me.FELD_NOTIZ.iBSFNr = 0
        Me.FELD_NOTIZ.iBSMerkmal01 = Nothing
        Me.FELD_NOTIZ.iBSMerkmal02 = Nothing
        Me.FELD_NOTIZ.iBSPruefStatus = Nothing
        Me.FELD_NOTIZ.iBSSMOD_ok = False
        Me.FELD_NOTIZ.Location = New System.Drawing.Point(7, 150)
        Me.FELD_NOTIZ.MaxLength = 10
        Me.FELD_NOTIZ.Name = "FELD_NOTIZ"
        Me.FELD_NOTIZ.Size = New System.Drawing.Size(265, 25)
        Me.FELD_NOTIZ.TabIndex = 301
        Me.FELD_NOTIZ.TabStop = False
        Me.FELD_NOTIZ.Text = "Anzeige der Positionsnotiz"
        Me.FELD_NOTIZ.WordWrap = False
        '
        'FELD_PRO
        '
        Me.FELD_PRO.AutoSize = False
        Me.FELD_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_PRO.iBSAutoSelect = False
        Me.FELD_PRO.iBSFNr = 0
        Me.FELD_PRO.iBSMerkmal01 = Nothing
        Me.FELD_PRO.iBSMerkmal02 = Nothing
        Me.FELD_PRO.iBSPruefStatus = Nothing
        Me.FELD_PRO.iBSSMOD_ok = False
        Me.FELD_PRO.Location = New System.Drawing.Point(7, 118)
        Me.FELD_PRO.MaxLength = 10
        Me.FELD_PRO.Name = "FELD_PRO"
        Me.FELD_PRO.Size = New System.Drawing.Size(265, 25)
        Me.FELD_PRO.TabIndex = 300
        Me.FELD_PRO.TabStop = False
        Me.FELD_PRO.Text = "Anzeige der Projektüberschrift"
        Me.FELD_PRO.WordWrap = False
        '
        'FELD_WIF
        '
        Me.FELD_WIF.AutoSize = False
        Me.FELD_WIF.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_WIF.iBSAutoSelect = False
        Me.FELD_WIF.iBSFNr = 0
        Me.FELD_WIF.iBSMerkmal01 = Nothing
        Me.FELD_WIF.iBSMerkmal02 = Nothing
        Me.FELD_WIF.iBSPruefStatus = Nothing
        Me.FELD_WIF.iBSSMOD_ok = False
        Me.FELD_WIF.Location = New System.Drawing.Point(7, 86)
        Me.FELD_WIF.MaxLength = 10
        Me.FELD_WIF.Name = "FELD_WIF"
        Me.FELD_WIF.Size = New System.Drawing.Size(265, 25)
        Me.FELD_WIF.TabIndex = 299
        Me.FELD_WIF.TabStop = False
        Me.FELD_WIF.Text = "Anzeige wichtiger Felder"
        Me.FELD_WIF.WordWrap = False
        '
        'FELD_ANZ
        '
        Me.FELD_ANZ.AutoSize = False
        Me.FELD_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_ANZ.iBSAutoSelect = False
        Me.FELD_ANZ.iBSFNr = 0
        Me.FELD_ANZ.iBSMerkmal01 = Nothing
        Me.FELD_ANZ.iBSMerkmal02 = Nothing
        Me.FELD_ANZ.iBSPruefStatus = Nothing
        Me.FELD_ANZ.iBSSMOD_ok = False
        Me.FELD_ANZ.Location = New System.Drawing.Point(7, 54)
        Me.FELD_ANZ.MaxLength = 10
        Me.FELD_ANZ.Name = "FELD_ANZ"
        Me.FELD_ANZ.Size = New System.Drawing.Size(265, 25)
        Me.FELD_ANZ.TabIndex = 298
        Me.FELD_ANZ.TabStop = False
        Me.FELD_ANZ.Text = "Allgemeine Anzeige eines Feldes"
        Me.FELD_ANZ.WordWrap = False
        '
        'FELD_AKT
        '
        Me.FELD_AKT.AutoSize = False
        Me.FELD_AKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FELD_AKT.iBSAutoSelect = False
        Me.FELD_AKT.iBSFNr = 0
        Me.FELD_AKT.iBSMerkmal01 = Nothing
        Me.FELD_AKT.iBSMerkmal02 = Nothing
        Me.FELD_AKT.iBSPruefStatus = Nothing
        Me.FELD_AKT.iBSSMOD_ok = False
        Me.FELD_AKT.Location = New System.Drawing.Point(7, 22)
        Me.FELD_AKT.MaxLength = 10
        Me.FELD_AKT.Name = "FELD_AKT"
        Me.FELD_AKT.Size = New System.Drawing.Size(265, 25)
        Me.FELD_AKT.TabIndex = 297
        Me.FELD_AKT.TabStop = False
        Me.FELD_AKT.Text = "Aktuell bearbeitetes Feld"
        Me.FELD_AKT.WordWrap = False
        '
        'GB_ALLGEMEIN
        '
        Me.GB_ALLGEMEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_WORD)
        Me.GB_ALLGEMEIN.Controls.Add(Me.IBSLabel3)
        Me.GB_ALLGEMEIN.Controls.Add(Me.DD_LKA)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_TMP)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_BOLD)
        Me.GB_ALLGEMEIN.Controls.Add(Me.IBSLabel2)
        Me.GB_ALLGEMEIN.Controls.Add(Me.UD_PA)
        Me.GB_ALLGEMEIN.Controls.Add(Me.IBSLabel13)
        Me.GB_ALLGEMEIN.Controls.Add(Me.DD_KAT)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_SUZEI)
        Me.GB_ALLGEMEIN.Controls.Add(Me.TT_DELAY)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_WV)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_AUTO)
        Me.GB_ALLGEMEIN.Controls.Add(Me.EPZI_Label)
        Me.GB_ALLGEMEIN.Controls.Add(Me.UD_SS)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_PDF)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_FRANZ)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_ZEBRA_EIN)
        Me.GB_ALLGEMEIN.Controls.Add(Me.CB_TT)
        Me.GB_ALLGEMEIN.Location = New System.Drawing.Point(4, 70)
        Me.GB_ALLGEMEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALLGEMEIN.Name = "GB_ALLGEMEIN"
        Me.GB_ALLGEMEIN.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_ALLGEMEIN.Size = New System.Drawing.Size(350, 312)
        Me.GB_ALLGEMEIN.TabIndex = 0
        Me.GB_ALLGEMEIN.TabStop = False
        Me.GB_ALLGEMEIN.Text = "Allgemein"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(192, 257)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel3.TabIndex = 323
        Me.IBSLabel3.Text = "Katalog (Nur Lesen)"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(105, 224)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSLabel2.Size = New System.Drawing.Size(237, 25)
        Me.IBSLabel2.TabIndex = 20
        Me.IBSLabel2.Text = "[8] Punktanzahl Maskentexte"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(20, 257)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel13.TabIndex = 320
        Me.IBSLabel13.Text = "Hauptkatalog"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(724, 788)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(269, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'PR_GRUPPE_N
        '
        Me.PR_GRUPPE_N.AutoSize = False
        Me.PR_GRUPPE_N.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_GRUPPE_N.iBSAutoSelect = False
        Me.PR_GRUPPE_N.iBSFNr = 0
        Me.PR_GRUPPE_N.iBSMerkmal01 = Nothing
        Me.PR_GRUPPE_N.iBSMerkmal02 = Nothing
        Me.PR_GRUPPE_N.iBSPruefStatus = Nothing
        Me.PR_GRUPPE_N.iBSSMOD_ok = False
        Me.PR_GRUPPE_N.Location = New System.Drawing.Point(360, 28)
        Me.PR_GRUPPE_N.MaxLength = 20
        Me.PR_GRUPPE_N.Name = "PR_GRUPPE_N"
        Me.PR_GRUPPE_N.Size = New System.Drawing.Size(240, 25)
        Me.PR_GRUPPE_N.TabIndex = 320
        UltraToolTipInfo1.ToolTipTextFormatted = "Projekte mit dieser Gruppe werden <span style=""text-decoration: underline;"">nicht" &
    "</span> angezeigt!"
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_GRUPPE_N, UltraToolTipInfo1)
        Me.PR_GRUPPE_N.WordWrap = False
        '
        'KADFA900
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 845)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.F2)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KADFA900"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KADFA900 - Benutzereinstellungen"
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UD_SS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_BIS5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_BIS4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_BIS3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_BIS2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_BIS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_VON1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TT_DELAY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USER_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_GRUPPE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AUS.ResumeLayout(False)
        CType(Me.UD_PA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PDFVIEWER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GB_MODULE.ResumeLayout(False)
        Me.GB_ADMIN.ResumeLayout(False)
        CType(Me.USER_NEU_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_FARBE.ResumeLayout(False)
        CType(Me.FELD_UPB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID_ZA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID3_Z1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID2_Z2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID2_Z1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID1_Z3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID1_Z2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID1_Z1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_HIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_HIG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_HIR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_HIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_WIF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_AKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALLGEMEIN.ResumeLayout(False)
        CType(Me.PR_GRUPPE_N, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
