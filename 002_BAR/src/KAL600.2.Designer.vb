Partial Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo7)
        Me.CB_VOR.UseVisualStyleBackColor = True
        Me.CB_BA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(453, 17)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo8)
        Me.CB_BA.UseVisualStyleBackColor = True
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(9, 67)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(535, 24)
        Me.DD_DRU.TabIndex = 61
        UltraToolTipInfo20.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo20.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo20)
        Me.CB_EXL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(348, 17)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(70, 25)
        Me.CB_EXL.TabIndex = 54
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo15)
        Me.CB_EXL.UseVisualStyleBackColor = True
        Me.CB_EXL.Visible = False
        Me.DD_DV.AutoSize = False
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance39
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance46
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance49
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(9, 42)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(535, 25)
        Me.DD_DV.TabIndex = 60
        Me.GB_1.Controls.Add(Me.B1_GML)
        Me.GB_1.Controls.Add(Me.B1_SU_GES)
        Me.GB_1.Controls.Add(Me.B1_SU_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L1_GES)
        Me.GB_1.Controls.Add(Me.B1_L1_LON)
        Me.GB_1.Controls.Add(Me.B1_L1_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L2_GES)
        Me.GB_1.Controls.Add(Me.B1_L2_LON)
        Me.GB_1.Controls.Add(Me.B1_L2_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L3_GES)
        Me.GB_1.Controls.Add(Me.B1_L3_LON)
        Me.GB_1.Controls.Add(Me.B1_L3_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L4_GES)
        Me.GB_1.Controls.Add(Me.B1_L4_LON)
        Me.GB_1.Controls.Add(Me.B1_L4_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L5_GES)
        Me.GB_1.Controls.Add(Me.B1_L5_LON)
        Me.GB_1.Controls.Add(Me.B1_L5_ANZ)
        Me.GB_1.Controls.Add(Me.B1_L6_GES)
        Me.GB_1.Controls.Add(Me.B1_L6_LON)
        Me.GB_1.Controls.Add(Me.B1_L6_ANZ)
        Me.GB_1.Controls.Add(Me.B1_A3_ANZ)
        Me.GB_1.Controls.Add(Me.IBSLabel19)
        Me.GB_1.Controls.Add(Me.IBSLabel18)
        Me.GB_1.Controls.Add(Me.IBSLabel17)
        Me.GB_1.Controls.Add(Me.GroupBox2)
        Me.GB_1.Controls.Add(Me.IBSLabel16)
        Me.GB_1.Controls.Add(Me.IBSLabel15)
        Me.GB_1.Controls.Add(Me.IBSLabel14)
        Me.GB_1.Controls.Add(Me.IBSLabel13)
        Me.GB_1.Controls.Add(Me.IBSLabel12)
        Me.GB_1.Controls.Add(Me.IBSLabel11)
        Me.GB_1.Controls.Add(Me.IBSLabel9)
        Me.GB_1.Controls.Add(Me.B1_A3_GES)
        Me.GB_1.Controls.Add(Me.B1_A3_LON)
        Me.GB_1.Controls.Add(Me.GroupBox1)
        Me.GB_1.Controls.Add(Me.IBSLabel5)
        Me.GB_1.Controls.Add(Me.IBSLabel4)
        Me.GB_1.Controls.Add(Me.IBSLabel3)
        Me.GB_1.Controls.Add(Me.IBSLabel1)
        Me.GB_1.Controls.Add(Me.OZ_Label)
        Me.GB_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.GB_1.iBSHilfe_Einsprung = Nothing
        Me.GB_1.iBSMerkmal01 = Nothing
        Me.GB_1.iBSMerkmal02 = Nothing
        Me.GB_1.Location = New System.Drawing.Point(10, 60)
        Me.GB_1.Name = "GB_1"
        Me.GB_1.Size = New System.Drawing.Size(570, 320)
        Me.GB_1.TabIndex = 417
        Me.GB_1.Text = "1 Grundmittellohn [P]"
        Appearance51.TextHAlignAsString = "Right"
        Me.B1_GML.Appearance = Appearance51
        Me.B1_GML.AutoSize = False
        Me.B1_GML.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_GML.iBSAutoSelect = False
        Me.B1_GML.iBSFNr = 0
        Me.B1_GML.iBSMerkmal01 = Nothing
        Me.B1_GML.iBSMerkmal02 = Nothing
        Me.B1_GML.iBSPruefStatus = Nothing
        Me.B1_GML.iBSSMOD_ok = False
        Me.B1_GML.Location = New System.Drawing.Point(470, 278)
        Me.B1_GML.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_GML.MaxLength = 8
        Me.B1_GML.Name = "B1_GML"
        Me.B1_GML.ReadOnly = True
        Me.B1_GML.Size = New System.Drawing.Size(80, 25)
        Me.B1_GML.TabIndex = 377
        Me.B1_GML.TabStop = False
        Appearance54.TextHAlignAsString = "Right"
        Me.B1_SU_GES.Appearance = Appearance54
        Me.B1_SU_GES.AutoSize = False
        Me.B1_SU_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_SU_GES.iBSAutoSelect = False
        Me.B1_SU_GES.iBSFNr = 0
        Me.B1_SU_GES.iBSMerkmal01 = Nothing
        Me.B1_SU_GES.iBSMerkmal02 = Nothing
        Me.B1_SU_GES.iBSPruefStatus = Nothing
        Me.B1_SU_GES.iBSSMOD_ok = False
        Me.B1_SU_GES.Location = New System.Drawing.Point(470, 253)
        Me.B1_SU_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_SU_GES.MaxLength = 8
        Me.B1_SU_GES.Name = "B1_SU_GES"
        Me.B1_SU_GES.ReadOnly = True
        Me.B1_SU_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_SU_GES.TabIndex = 376
        Me.B1_SU_GES.TabStop = False
        Appearance57.TextHAlignAsString = "Right"
        Me.B1_SU_ANZ.Appearance = Appearance57
        Me.B1_SU_ANZ.AutoSize = False
        Me.B1_SU_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_SU_ANZ.iBSAutoSelect = False
        Me.B1_SU_ANZ.iBSFNr = 0
        Me.B1_SU_ANZ.iBSMerkmal01 = Nothing
        Me.B1_SU_ANZ.iBSMerkmal02 = Nothing
        Me.B1_SU_ANZ.iBSPruefStatus = Nothing
        Me.B1_SU_ANZ.iBSSMOD_ok = False
        Me.B1_SU_ANZ.Location = New System.Drawing.Point(250, 253)
        Me.B1_SU_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_SU_ANZ.Name = "B1_SU_ANZ"
        Me.B1_SU_ANZ.ReadOnly = True
        Me.B1_SU_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_SU_ANZ.TabIndex = 375
        Me.B1_SU_ANZ.TabStop = False
        UltraToolTipInfo4.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_SU_ANZ, UltraToolTipInfo4)
        Appearance58.TextHAlignAsString = "Right"
        Me.B1_L1_GES.Appearance = Appearance58
        Me.B1_L1_GES.AutoSize = False
        Me.B1_L1_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L1_GES.iBSAutoSelect = False
        Me.B1_L1_GES.iBSFNr = 0
        Me.B1_L1_GES.iBSMerkmal01 = Nothing
        Me.B1_L1_GES.iBSMerkmal02 = Nothing
        Me.B1_L1_GES.iBSPruefStatus = Nothing
        Me.B1_L1_GES.iBSSMOD_ok = False
        Me.B1_L1_GES.Location = New System.Drawing.Point(470, 209)
        Me.B1_L1_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L1_GES.MaxLength = 8
        Me.B1_L1_GES.Name = "B1_L1_GES"
        Me.B1_L1_GES.ReadOnly = True
        Me.B1_L1_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L1_GES.TabIndex = 374
        Me.B1_L1_GES.TabStop = False
        Appearance60.TextHAlignAsString = "Right"
        Me.B1_L1_LON.Appearance = Appearance60
        Me.B1_L1_LON.AutoSize = False
        Me.B1_L1_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L1_LON.iBSAutoSelect = False
        Me.B1_L1_LON.iBSFNr = 0
        Me.B1_L1_LON.iBSMerkmal01 = Nothing
        Me.B1_L1_LON.iBSMerkmal02 = Nothing
        Me.B1_L1_LON.iBSPruefStatus = Nothing
        Me.B1_L1_LON.iBSSMOD_ok = False
        Me.B1_L1_LON.Location = New System.Drawing.Point(331, 209)
        Me.B1_L1_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L1_LON.MaxLength = 8
        Me.B1_L1_LON.Name = "B1_L1_LON"
        Me.B1_L1_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L1_LON.TabIndex = 14
        Appearance66.TextHAlignAsString = "Right"
        Me.B1_L1_ANZ.Appearance = Appearance66
        Me.B1_L1_ANZ.AutoSize = False
        Me.B1_L1_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L1_ANZ.iBSAutoSelect = False
        Me.B1_L1_ANZ.iBSFNr = 0
        Me.B1_L1_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L1_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L1_ANZ.iBSPruefStatus = Nothing
        Me.B1_L1_ANZ.iBSSMOD_ok = False
        Me.B1_L1_ANZ.Location = New System.Drawing.Point(250, 209)
        Me.B1_L1_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L1_ANZ.Name = "B1_L1_ANZ"
        Me.B1_L1_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L1_ANZ.TabIndex = 13
        UltraToolTipInfo13.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L1_ANZ, UltraToolTipInfo13)
        Appearance69.TextHAlignAsString = "Right"
        Me.B1_L2_GES.Appearance = Appearance69
        Me.B1_L2_GES.AutoSize = False
        Me.B1_L2_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L2_GES.iBSAutoSelect = False
        Me.B1_L2_GES.iBSFNr = 0
        Me.B1_L2_GES.iBSMerkmal01 = Nothing
        Me.B1_L2_GES.iBSMerkmal02 = Nothing
        Me.B1_L2_GES.iBSPruefStatus = Nothing
        Me.B1_L2_GES.iBSSMOD_ok = False
        Me.B1_L2_GES.Location = New System.Drawing.Point(470, 184)
        Me.B1_L2_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L2_GES.MaxLength = 8
        Me.B1_L2_GES.Name = "B1_L2_GES"
        Me.B1_L2_GES.ReadOnly = True
        Me.B1_L2_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L2_GES.TabIndex = 371
        Me.B1_L2_GES.TabStop = False
        Appearance72.TextHAlignAsString = "Right"
        Me.B1_L2_LON.Appearance = Appearance72
        Me.B1_L2_LON.AutoSize = False
        Me.B1_L2_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L2_LON.iBSAutoSelect = False
        Me.B1_L2_LON.iBSFNr = 0
        Me.B1_L2_LON.iBSMerkmal01 = Nothing
        Me.B1_L2_LON.iBSMerkmal02 = Nothing
        Me.B1_L2_LON.iBSPruefStatus = Nothing
        Me.B1_L2_LON.iBSSMOD_ok = False
        Me.B1_L2_LON.Location = New System.Drawing.Point(331, 184)
        Me.B1_L2_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L2_LON.MaxLength = 8
        Me.B1_L2_LON.Name = "B1_L2_LON"
        Me.B1_L2_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L2_LON.TabIndex = 12
        Appearance75.TextHAlignAsString = "Right"
        Me.B1_L2_ANZ.Appearance = Appearance75
        Me.B1_L2_ANZ.AutoSize = False
        Me.B1_L2_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L2_ANZ.iBSAutoSelect = False
        Me.B1_L2_ANZ.iBSFNr = 0
        Me.B1_L2_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L2_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L2_ANZ.iBSPruefStatus = Nothing
        Me.B1_L2_ANZ.iBSSMOD_ok = False
        Me.B1_L2_ANZ.Location = New System.Drawing.Point(250, 184)
        Me.B1_L2_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L2_ANZ.Name = "B1_L2_ANZ"
        Me.B1_L2_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L2_ANZ.TabIndex = 11
        UltraToolTipInfo16.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L2_ANZ, UltraToolTipInfo16)
        Appearance78.TextHAlignAsString = "Right"
        Me.B1_L3_GES.Appearance = Appearance78
        Me.B1_L3_GES.AutoSize = False
        Me.B1_L3_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L3_GES.iBSAutoSelect = False
        Me.B1_L3_GES.iBSFNr = 0
        Me.B1_L3_GES.iBSMerkmal01 = Nothing
        Me.B1_L3_GES.iBSMerkmal02 = Nothing
        Me.B1_L3_GES.iBSPruefStatus = Nothing
        Me.B1_L3_GES.iBSSMOD_ok = False
        Me.B1_L3_GES.Location = New System.Drawing.Point(470, 159)
        Me.B1_L3_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L3_GES.MaxLength = 8
        Me.B1_L3_GES.Name = "B1_L3_GES"
        Me.B1_L3_GES.ReadOnly = True
        Me.B1_L3_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L3_GES.TabIndex = 368
        Me.B1_L3_GES.TabStop = False
        Appearance81.TextHAlignAsString = "Right"
        Me.B1_L3_LON.Appearance = Appearance81
        Me.B1_L3_LON.AutoSize = False
        Me.B1_L3_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L3_LON.iBSAutoSelect = False
        Me.B1_L3_LON.iBSFNr = 0
        Me.B1_L3_LON.iBSMerkmal01 = Nothing
        Me.B1_L3_LON.iBSMerkmal02 = Nothing
        Me.B1_L3_LON.iBSPruefStatus = Nothing
        Me.B1_L3_LON.iBSSMOD_ok = False
        Me.B1_L3_LON.Location = New System.Drawing.Point(331, 159)
        Me.B1_L3_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L3_LON.MaxLength = 8
        Me.B1_L3_LON.Name = "B1_L3_LON"
        Me.B1_L3_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L3_LON.TabIndex = 10
        Appearance84.TextHAlignAsString = "Right"
        Me.B1_L3_ANZ.Appearance = Appearance84
        Me.B1_L3_ANZ.AutoSize = False
        Me.B1_L3_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L3_ANZ.iBSAutoSelect = False
        Me.B1_L3_ANZ.iBSFNr = 0
        Me.B1_L3_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L3_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L3_ANZ.iBSPruefStatus = Nothing
        Me.B1_L3_ANZ.iBSSMOD_ok = False
        Me.B1_L3_ANZ.Location = New System.Drawing.Point(250, 159)
        Me.B1_L3_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L3_ANZ.Name = "B1_L3_ANZ"
        Me.B1_L3_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L3_ANZ.TabIndex = 9
        UltraToolTipInfo9.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L3_ANZ, UltraToolTipInfo9)
        Appearance87.TextHAlignAsString = "Right"
        Me.B1_L4_GES.Appearance = Appearance87
        Me.B1_L4_GES.AutoSize = False
        Me.B1_L4_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L4_GES.iBSAutoSelect = False
        Me.B1_L4_GES.iBSFNr = 0
        Me.B1_L4_GES.iBSMerkmal01 = Nothing
        Me.B1_L4_GES.iBSMerkmal02 = Nothing
        Me.B1_L4_GES.iBSPruefStatus = Nothing
        Me.B1_L4_GES.iBSSMOD_ok = False
        Me.B1_L4_GES.Location = New System.Drawing.Point(470, 134)
        Me.B1_L4_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L4_GES.MaxLength = 8
        Me.B1_L4_GES.Name = "B1_L4_GES"
        Me.B1_L4_GES.ReadOnly = True
        Me.B1_L4_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L4_GES.TabIndex = 365
        Me.B1_L4_GES.TabStop = False
        Appearance90.TextHAlignAsString = "Right"
        Me.B1_L4_LON.Appearance = Appearance90
        Me.B1_L4_LON.AutoSize = False
        Me.B1_L4_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L4_LON.iBSAutoSelect = False
        Me.B1_L4_LON.iBSFNr = 0
        Me.B1_L4_LON.iBSMerkmal01 = Nothing
        Me.B1_L4_LON.iBSMerkmal02 = Nothing
        Me.B1_L4_LON.iBSPruefStatus = Nothing
        Me.B1_L4_LON.iBSSMOD_ok = False
        Me.B1_L4_LON.Location = New System.Drawing.Point(331, 134)
        Me.B1_L4_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L4_LON.MaxLength = 8
        Me.B1_L4_LON.Name = "B1_L4_LON"
        Me.B1_L4_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L4_LON.TabIndex = 8
        Appearance93.TextHAlignAsString = "Right"
        Me.B1_L4_ANZ.Appearance = Appearance93
        Me.B1_L4_ANZ.AutoSize = False
        Me.B1_L4_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L4_ANZ.iBSAutoSelect = False
        Me.B1_L4_ANZ.iBSFNr = 0
        Me.B1_L4_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L4_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L4_ANZ.iBSPruefStatus = Nothing
        Me.B1_L4_ANZ.iBSSMOD_ok = False
        Me.B1_L4_ANZ.Location = New System.Drawing.Point(250, 134)
        Me.B1_L4_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L4_ANZ.Name = "B1_L4_ANZ"
        Me.B1_L4_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L4_ANZ.TabIndex = 7
        UltraToolTipInfo10.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L4_ANZ, UltraToolTipInfo10)
        Appearance96.TextHAlignAsString = "Right"
        Me.B1_L5_GES.Appearance = Appearance96
        Me.B1_L5_GES.AutoSize = False
        Me.B1_L5_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L5_GES.iBSAutoSelect = False
        Me.B1_L5_GES.iBSFNr = 0
        Me.B1_L5_GES.iBSMerkmal01 = Nothing
        Me.B1_L5_GES.iBSMerkmal02 = Nothing
        Me.B1_L5_GES.iBSPruefStatus = Nothing
        Me.B1_L5_GES.iBSSMOD_ok = False
        Me.B1_L5_GES.Location = New System.Drawing.Point(470, 109)
        Me.B1_L5_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L5_GES.MaxLength = 8
        Me.B1_L5_GES.Name = "B1_L5_GES"
        Me.B1_L5_GES.ReadOnly = True
        Me.B1_L5_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L5_GES.TabIndex = 362
        Me.B1_L5_GES.TabStop = False
        Appearance99.TextHAlignAsString = "Right"
        Me.B1_L5_LON.Appearance = Appearance99
        Me.B1_L5_LON.AutoSize = False
        Me.B1_L5_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L5_LON.iBSAutoSelect = False
        Me.B1_L5_LON.iBSFNr = 0
        Me.B1_L5_LON.iBSMerkmal01 = Nothing
        Me.B1_L5_LON.iBSMerkmal02 = Nothing
        Me.B1_L5_LON.iBSPruefStatus = Nothing
        Me.B1_L5_LON.iBSSMOD_ok = False
        Me.B1_L5_LON.Location = New System.Drawing.Point(331, 109)
        Me.B1_L5_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L5_LON.MaxLength = 8
        Me.B1_L5_LON.Name = "B1_L5_LON"
        Me.B1_L5_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L5_LON.TabIndex = 6
        Appearance102.TextHAlignAsString = "Right"
        Me.B1_L5_ANZ.Appearance = Appearance102
        Me.B1_L5_ANZ.AutoSize = False
        Me.B1_L5_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L5_ANZ.iBSAutoSelect = False
        Me.B1_L5_ANZ.iBSFNr = 0
        Me.B1_L5_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L5_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L5_ANZ.iBSPruefStatus = Nothing
        Me.B1_L5_ANZ.iBSSMOD_ok = False
        Me.B1_L5_ANZ.Location = New System.Drawing.Point(250, 109)
        Me.B1_L5_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L5_ANZ.Name = "B1_L5_ANZ"
        Me.B1_L5_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L5_ANZ.TabIndex = 5
        UltraToolTipInfo11.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L5_ANZ, UltraToolTipInfo11)
        Appearance105.TextHAlignAsString = "Right"
        Me.B1_L6_GES.Appearance = Appearance105
        Me.B1_L6_GES.AutoSize = False
        Me.B1_L6_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L6_GES.iBSAutoSelect = False
        Me.B1_L6_GES.iBSFNr = 0
        Me.B1_L6_GES.iBSMerkmal01 = Nothing
        Me.B1_L6_GES.iBSMerkmal02 = Nothing
        Me.B1_L6_GES.iBSPruefStatus = Nothing
        Me.B1_L6_GES.iBSSMOD_ok = False
        Me.B1_L6_GES.Location = New System.Drawing.Point(470, 84)
        Me.B1_L6_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L6_GES.MaxLength = 8
        Me.B1_L6_GES.Name = "B1_L6_GES"
        Me.B1_L6_GES.ReadOnly = True
        Me.B1_L6_GES.Size = New System.Drawing.Size(80, 25)
        Me.B1_L6_GES.TabIndex = 359
        Me.B1_L6_GES.TabStop = False
        Appearance108.TextHAlignAsString = "Right"
        Me.B1_L6_LON.Appearance = Appearance108
        Me.B1_L6_LON.AutoSize = False
        Me.B1_L6_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L6_LON.iBSAutoSelect = False
        Me.B1_L6_LON.iBSFNr = 0
        Me.B1_L6_LON.iBSMerkmal01 = Nothing
        Me.B1_L6_LON.iBSMerkmal02 = Nothing
        Me.B1_L6_LON.iBSPruefStatus = Nothing
        Me.B1_L6_LON.iBSSMOD_ok = False
        Me.B1_L6_LON.Location = New System.Drawing.Point(331, 84)
        Me.B1_L6_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L6_LON.MaxLength = 8
        Me.B1_L6_LON.Name = "B1_L6_LON"
        Me.B1_L6_LON.Size = New System.Drawing.Size(60, 25)
        Me.B1_L6_LON.TabIndex = 4
        Appearance111.TextHAlignAsString = "Right"
        Me.B1_L6_ANZ.Appearance = Appearance111
        Me.B1_L6_ANZ.AutoSize = False
        Me.B1_L6_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_L6_ANZ.iBSAutoSelect = False
        Me.B1_L6_ANZ.iBSFNr = 0
        Me.B1_L6_ANZ.iBSMerkmal01 = Nothing
        Me.B1_L6_ANZ.iBSMerkmal02 = Nothing
        Me.B1_L6_ANZ.iBSPruefStatus = Nothing
        Me.B1_L6_ANZ.iBSSMOD_ok = False
        Me.B1_L6_ANZ.Location = New System.Drawing.Point(250, 84)
        Me.B1_L6_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_L6_ANZ.Name = "B1_L6_ANZ"
        Me.B1_L6_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_L6_ANZ.TabIndex = 3
        UltraToolTipInfo12.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_L6_ANZ, UltraToolTipInfo12)
        Appearance114.TextHAlignAsString = "Right"
        Me.B1_A3_ANZ.Appearance = Appearance114
        Me.B1_A3_ANZ.AutoSize = False
        Me.B1_A3_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B1_A3_ANZ.iBSAutoSelect = False
        Me.B1_A3_ANZ.iBSFNr = 0
        Me.B1_A3_ANZ.iBSMerkmal01 = Nothing
        Me.B1_A3_ANZ.iBSMerkmal02 = Nothing
        Me.B1_A3_ANZ.iBSPruefStatus = Nothing
        Me.B1_A3_ANZ.iBSSMOD_ok = False
        Me.B1_A3_ANZ.Location = New System.Drawing.Point(250, 46)
        Me.B1_A3_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B1_A3_ANZ.Name = "B1_A3_ANZ"
        Me.B1_A3_ANZ.Size = New System.Drawing.Size(60, 25)
        Me.B1_A3_ANZ.TabIndex = 1
        UltraToolTipInfo14.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B1_A3_ANZ, UltraToolTipInfo14)
        Me.IBSLabel19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(7, 278)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(407, 25)
        Me.IBSLabel19.TabIndex = 347
        Me.IBSLabel19.Text = "Grundmittellohn GML [PE] = Summe Löhne / Summe AK"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(318, 253)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel18.TabIndex = 344
        Me.IBSLabel18.Text = "Summe Löhne"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(7, 253)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(239, 25)
        Me.IBSLabel17.TabIndex = 342
        Me.IBSLabel17.Text = "Summe AK [ohne Aufsichten]"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupBox2.Location = New System.Drawing.Point(120, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(430, 2)
        Me.GroupBox2.TabIndex = 325
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "0"
        Me.IBSLabel16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(120, 209)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel16.TabIndex = 341
        Me.IBSLabel16.Text = "Lohngruppe 1"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(120, 184)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel15.TabIndex = 340
        Me.IBSLabel15.Text = "Lohngruppe 2"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(120, 159)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel14.TabIndex = 339
        Me.IBSLabel14.Text = "Lohngruppe 3"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(120, 134)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
    End Sub

End Class
