Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Verteilersteuerung", Infragistics.Win.ToolTipImage.[Default], "Verteiler", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein z.B. für Unterschriftszeilen oder dgl.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach jedem Ausdruck -mit Verteiler- wird angehalten.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl der Ausfertigungen [-->Verteiler] z.B. Original, Duplikat...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Rechnungen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adressen tauschen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Aufmaßblatt/Abrechnungseinheit", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350))
        '
        'POS_VON
        '
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(65, 25)
        Me.POS_VON.TabIndex = 881
        '
        'ST1_VON
        '
        Me.ST1_VON.AutoSize = False
        Me.ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_VON.iBSAutoSelect = False
        Me.ST1_VON.iBSFNr = 0
        Me.ST1_VON.iBSMerkmal01 = Nothing
        Me.ST1_VON.iBSMerkmal02 = Nothing
        Me.ST1_VON.iBSPruefStatus = Nothing
        Me.ST1_VON.iBSSMOD_ok = False
        Me.ST1_VON.Location = New System.Drawing.Point(872, 539)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 880
        '
        'ST2_VON
        '
        Me.ST2_VON.AutoSize = False
        Me.ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_VON.iBSAutoSelect = False
        Me.ST2_VON.iBSFNr = 0
        Me.ST2_VON.iBSMerkmal01 = Nothing
        Me.ST2_VON.iBSMerkmal02 = Nothing
        Me.ST2_VON.iBSPruefStatus = Nothing
        Me.ST2_VON.iBSSMOD_ok = False
        Me.ST2_VON.Location = New System.Drawing.Point(832, 539)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 879
        '
        'ST3_VON
        '
        Me.ST3_VON.AutoSize = False
        Me.ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_VON.iBSAutoSelect = False
        Me.ST3_VON.iBSFNr = 0
        Me.ST3_VON.iBSMerkmal01 = Nothing
        Me.ST3_VON.iBSMerkmal02 = Nothing
        Me.ST3_VON.iBSPruefStatus = Nothing
        Me.ST3_VON.iBSSMOD_ok = False
        Me.ST3_VON.Location = New System.Drawing.Point(792, 539)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 878
        '
        'ST4_VON
        '
        Me.ST4_VON.AutoSize = False
        Me.ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_VON.iBSAutoSelect = False
        Me.ST4_VON.iBSFNr = 0
        Me.ST4_VON.iBSMerkmal01 = Nothing
        Me.ST4_VON.iBSMerkmal02 = Nothing
        Me.ST4_VON.iBSPruefStatus = Nothing
        Me.ST4_VON.iBSSMOD_ok = False
        Me.ST4_VON.Location = New System.Drawing.Point(752, 539)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 877
        '
        'ST5_VON
        '
        Me.ST5_VON.AutoSize = False
        Me.ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_VON.iBSAutoSelect = False
        Me.ST5_VON.iBSFNr = 0
        Me.ST5_VON.iBSMerkmal01 = Nothing
        Me.ST5_VON.iBSMerkmal02 = Nothing
        Me.ST5_VON.iBSPruefStatus = Nothing
        Me.ST5_VON.iBSSMOD_ok = False
        Me.ST5_VON.Location = New System.Drawing.Point(712, 539)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 876
        '
        'LB_VON
        '
        Me.LB_VON.iBSMerkmal01 = Nothing
        Me.LB_VON.iBSMerkmal02 = Nothing
        Me.LB_VON.Location = New System.Drawing.Point(575, 539)
        Me.LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_VON.Name = "LB_VON"
        Me.LB_VON.Size = New System.Drawing.Size(107, 25)
        Me.LB_VON.TabIndex = 888
        Me.LB_VON.Text = "Position Von"
        Me.LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_VT_AKTIV
        '
        Me.CB_VT_AKTIV.iBSMerkmal01 = Nothing
        Me.CB_VT_AKTIV.iBSMerkmal02 = Nothing
        Me.CB_VT_AKTIV.Location = New System.Drawing.Point(213, 438)
        Me.CB_VT_AKTIV.Name = "CB_VT_AKTIV"
        Me.CB_VT_AKTIV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VT_AKTIV.Size = New System.Drawing.Size(20, 25)
        Me.CB_VT_AKTIV.TabIndex = 875
        Me.CB_VT_AKTIV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo21.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der Verteiler ist aktiv."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VT_AKTIV, UltraToolTipInfo21)
        Me.CB_VT_AKTIV.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(809, 287)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(47, 25)
        Me.IBSLabel2.TabIndex = 874
        Me.IBSLabel2.Text = "BuMo"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BUMO
        '
        Me.BUMO.AutoSize = False
        Me.BUMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BUMO.iBSAutoSelect = True
        Me.BUMO.iBSFNr = 0
        Me.BUMO.iBSMerkmal01 = Nothing
        Me.BUMO.iBSMerkmal02 = Nothing
        Me.BUMO.iBSPruefStatus = Nothing
        Me.BUMO.iBSSMOD_ok = False
        Me.BUMO.Location = New System.Drawing.Point(860, 286)
        Me.BUMO.Margin = New System.Windows.Forms.Padding(4)
        Me.BUMO.Name = "BUMO"
        Me.BUMO.Size = New System.Drawing.Size(117, 25)
        Me.BUMO.TabIndex = 14
        Me.BUMO.TabStop = False
        UltraToolTipInfo22.ToolTipTextFormatted = "Buchungsmonat für die Übergabe an die Finanzbuchhaltung."
        Me.UTOOLTIP.SetUltraToolTip(Me.BUMO, UltraToolTipInfo22)
        Me.BUMO.Value = Nothing
        '
        'CB_GRAFIK
        '
        Me.CB_GRAFIK.iBSMerkmal01 = Nothing
        Me.CB_GRAFIK.iBSMerkmal02 = Nothing
        Me.CB_GRAFIK.Location = New System.Drawing.Point(236, 652)
        Me.CB_GRAFIK.Name = "CB_GRAFIK"
        Me.CB_GRAFIK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GRAFIK.Size = New System.Drawing.Size(120, 25)
        Me.CB_GRAFIK.TabIndex = 873
        Me.CB_GRAFIK.Text = "Grafik-Kz. setzen"
        Me.CB_GRAFIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo23.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo23.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GRAFIK, UltraToolTipInfo23)
        Me.CB_GRAFIK.UseVisualStyleBackColor = True
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance42
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance36
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance38
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance12
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance14.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance14
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance9
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance2
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(635, 85)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(117, 148)
        Me.DRANZ.TabIndex = 872
        Me.DRANZ.Visible = False
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(565, 683)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(110, 25)
        Me.LB_Drucker.TabIndex = 871
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(675, 684)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(280, 21)
        Me.DD_DRU.TabIndex = 870
        Me.DD_DRU.TabStop = False
        UltraToolTipInfo24.ToolTipTextFormatted = "Bei direkter Druckausgabe [--&gt;Drucker] kann hier der gewüschte Drucker gewählt w" & _
        "erden."
        UltraToolTipInfo24.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo24)
        '
        'CB_MRA
        '
        Me.CB_MRA.iBSMerkmal01 = Nothing
        Me.CB_MRA.iBSMerkmal02 = Nothing
        Me.CB_MRA.Location = New System.Drawing.Point(3, 382)
        Me.CB_MRA.Name = "CB_MRA"
        Me.CB_MRA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MRA.Size = New System.Drawing.Size(230, 25)
        Me.CB_MRA.TabIndex = 22
        Me.CB_MRA.Text = "Mit Rechenansätzen"
        Me.CB_MRA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo25.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Rechenansä" & _
        "tze der Positionen (Ausnahme: Hilfszeilen) werden gedruckt.&edsp;"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MRA, UltraToolTipInfo25)
        Me.CB_MRA.UseVisualStyleBackColor = True
        '
        'B_VT
        '
        Me.B_VT.Location = New System.Drawing.Point(3, 438)
        Me.B_VT.Name = "B_VT"
        Me.B_VT.Size = New System.Drawing.Size(210, 25)
        Me.B_VT.TabIndex = 865
        Me.B_VT.TabStop = False
        Me.B_VT.Text = "Verteiler"
        UltraToolTipInfo26.ToolTipText = "Aufrufen der Verteilersteuerung"
        UltraToolTipInfo26.ToolTipTitle = "Verteiler"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VT, UltraToolTipInfo26)
        Me.B_VT.UseVisualStyleBackColor = True
        '
        'LB_Bruttoabzug
        '
        Me.LB_Bruttoabzug.iBSMerkmal01 = Nothing
        Me.LB_Bruttoabzug.iBSMerkmal02 = Nothing
        Me.LB_Bruttoabzug.Location = New System.Drawing.Point(331, 461)
        Me.LB_Bruttoabzug.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Bruttoabzug.Name = "LB_Bruttoabzug"
        Me.LB_Bruttoabzug.Size = New System.Drawing.Size(96, 25)
        Me.LB_Bruttoabzug.TabIndex = 864
        Me.LB_Bruttoabzug.Text = "Bruttoabzug.."
        Me.LB_Bruttoabzug.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_TB_LOE
        '
        Me.B_TB_LOE.Image = CType(resources.GetObject("B_TB_LOE.Image"), System.Drawing.Image)
        Me.B_TB_LOE.Location = New System.Drawing.Point(893, 488)
        Me.B_TB_LOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_TB_LOE.Name = "B_TB_LOE"
        Me.B_TB_LOE.Size = New System.Drawing.Size(27, 25)
        Me.B_TB_LOE.TabIndex = 861
        Me.B_TB_LOE.TabStop = False
        UltraToolTipInfo27.ToolTipTextFormatted = "Aktuellen Textbaustein entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TB_LOE, UltraToolTipInfo27)
        Me.B_TB_LOE.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(570, 489)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(99, 25)
        Me.IBSLabel1.TabIndex = 860
        Me.IBSLabel1.Text = "Textbaustein"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_TB
        '
        Me.H_TB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_TB.Location = New System.Drawing.Point(572, 516)
        Me.H_TB.Name = "H_TB"
        Me.H_TB.Size = New System.Drawing.Size(401, 80)
        Me.H_TB.TabIndex = 858
        Me.H_TB.TabStop = False
        Me.H_TB.Text = ""
        UltraToolTipInfo28.ToolTipText = "Textbaustein z.B. für Unterschriftszeilen oder dgl."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TB, UltraToolTipInfo28)
        '
        'B_TB
        '
        Me.B_TB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_TB.Image = My.Resources.Resources.srch_16
        Me.B_TB.Location = New System.Drawing.Point(947, 488)
        Me.B_TB.Name = "B_TB"
        Me.B_TB.Size = New System.Drawing.Size(27, 25)
        Me.B_TB.TabIndex = 859
        Me.B_TB.TabStop = False
        UltraToolTipInfo29.ToolTipTextFormatted = "Textbaustein auswählen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TB, UltraToolTipInfo29)
        Me.B_TB.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox5)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(3, 488)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(973, 2)
        Me.IBSuGroupBox4.TabIndex = 373
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(973, 2)
        Me.IBSuGroupBox5.TabIndex = 372
        '
        'AUF_MA
        '
        Me.AUF_MA.AutoSize = False
        Me.AUF_MA.iBSAutoSelect = False
        Me.AUF_MA.iBSFNr = 0
        Me.AUF_MA.iBSMerkmal01 = Nothing
        Me.AUF_MA.iBSMerkmal02 = Nothing
        Me.AUF_MA.iBSPruefStatus = Nothing
        Me.AUF_MA.iBSSMOD_ok = False
        Me.AUF_MA.Location = New System.Drawing.Point(498, 431)
        Me.AUF_MA.MaskInput = "nnnnnn"
        Me.AUF_MA.MaxValue = 1000000
        Me.AUF_MA.MinValue = 0
        Me.AUF_MA.Name = "AUF_MA"
        Me.AUF_MA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.AUF_MA.Size = New System.Drawing.Size(60, 25)
        Me.AUF_MA.TabIndex = 32
        Me.AUF_MA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo30.ToolTipTextFormatted = "Ausweis des Stoffanteils am Ende der Rechnung in % [Eine Eingabe &gt; 100 wird als " & _
        "Betrag definiert!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.AUF_MA, UltraToolTipInfo30)
        '
        'AUF_LO
        '
        Me.AUF_LO.AutoSize = False
        Me.AUF_LO.iBSAutoSelect = False
        Me.AUF_LO.iBSFNr = 0
        Me.AUF_LO.iBSMerkmal01 = Nothing
        Me.AUF_LO.iBSMerkmal02 = Nothing
        Me.AUF_LO.iBSPruefStatus = Nothing
        Me.AUF_LO.iBSSMOD_ok = False
        Me.AUF_LO.Location = New System.Drawing.Point(434, 431)
        Me.AUF_LO.MaskInput = "nnnnnn"
        Me.AUF_LO.MaxValue = 10000000
        Me.AUF_LO.MinValue = 0
        Me.AUF_LO.Name = "AUF_LO"
        Me.AUF_LO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.AUF_LO.Size = New System.Drawing.Size(60, 25)
        Me.AUF_LO.TabIndex = 31
        Me.AUF_LO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo31.ToolTipTextFormatted = "Ausweis des Lohnanteils am Ende der Rechnung in % [Eine Eingabe &gt; 100 wird als Bet" & _
        "rag definiert!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.AUF_LO, UltraToolTipInfo31)
        '
        'CB_AUF
        '
        Me.CB_AUF.iBSMerkmal01 = Nothing
        Me.CB_AUF.iBSMerkmal02 = Nothing
        Me.CB_AUF.Location = New System.Drawing.Point(328, 406)
        Me.CB_AUF.Name = "CB_AUF"
        Me.CB_AUF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AUF.Size = New System.Drawing.Size(230, 25)
        Me.CB_AUF.TabIndex = 30
        Me.CB_AUF.Text = "Aufteilung Lohn/Stoff %"
        Me.CB_AUF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo32.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Bruttogesamtsum" & _
        "me wird nach dem eingegebenen Prozentsatz für Lohn bzw. Stoff berechnet und separ" & _
        "at ausgewiesen (Druckgruppe = 594)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUF, UltraToolTipInfo32)
        Me.CB_AUF.UseVisualStyleBackColor = True
        '
        'CB_ANL
        '
        Me.CB_ANL.iBSMerkmal01 = Nothing
        Me.CB_ANL.iBSMerkmal02 = Nothing
        Me.CB_ANL.Location = New System.Drawing.Point(328, 381)
        Me.CB_ANL.Name = "CB_ANL"
        Me.CB_ANL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ANL.Size = New System.Drawing.Size(200, 25)
        Me.CB_ANL.TabIndex = 28
        Me.CB_ANL.Text = "Anlagen | Blattsummen"
        Me.CB_ANL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo33.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Rechnungsanlagen (erh" & _
        "altene und offene Zahlungen und/oder die Blattsummen) erfolgen auf einer eigenen " & _
        "Seite am Ende der Rechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ANL, UltraToolTipInfo33)
        Me.CB_ANL.UseVisualStyleBackColor = True
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(236, 58)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 100
        Me.B_NEU.TabStop = False
        UltraToolTipInfo34.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">F3:</span> Eine neue Rechnungsnummer wird" & _
        " aus dem angezeigten Belegkreis ermitteln."
        UltraToolTipInfo34.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo34)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 273)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(977, 2)
        Me.IBSuGroupBox2.TabIndex = 372
        '
        'CB_SS
        '
        Me.CB_SS.iBSMerkmal01 = Nothing
        Me.CB_SS.iBSMerkmal02 = Nothing
        Me.CB_SS.Location = New System.Drawing.Point(3, 357)
        Me.CB_SS.Name = "CB_SS"
        Me.CB_SS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SS.Size = New System.Drawing.Size(230, 25)
        Me.CB_SS.TabIndex = 21
        Me.CB_SS.Text = "Mit Stufensummen"
        Me.CB_SS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo35.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Druck der Stufen [L" & _
        "ose+Titel] mit den entsprechenden Summen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SS, UltraToolTipInfo35)
        Me.CB_SS.UseVisualStyleBackColor = True
        '
        'CB_WARTEN
        '
        Me.CB_WARTEN.iBSMerkmal01 = Nothing
        Me.CB_WARTEN.iBSMerkmal02 = Nothing
        Me.CB_WARTEN.Location = New System.Drawing.Point(3, 461)
        Me.CB_WARTEN.Name = "CB_WARTEN"
        Me.CB_WARTEN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WARTEN.Size = New System.Drawing.Size(230, 25)
        Me.CB_WARTEN.TabIndex = 25
        Me.CB_WARTEN.Text = "Auf Verteiler warten"
        Me.CB_WARTEN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo36.ToolTipText = "Aktiviert: Nach jedem Ausdruck -mit Verteiler- wird angehalten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WARTEN, UltraToolTipInfo36)
        Me.CB_WARTEN.UseVisualStyleBackColor = True
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(3, 286)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel12.TabIndex = 461
        Me.IBSLabel12.Text = "Kostenträger"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AOZ
        '
        Me.CB_AOZ.iBSMerkmal01 = Nothing
        Me.CB_AOZ.iBSMerkmal02 = Nothing
        Me.CB_AOZ.Location = New System.Drawing.Point(328, 356)
        Me.CB_AOZ.Name = "CB_AOZ"
        Me.CB_AOZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AOZ.Size = New System.Drawing.Size(230, 25)
        Me.CB_AOZ.TabIndex = 27
        Me.CB_AOZ.Text = "Abzug offener Zahlungen"
        Me.CB_AOZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo37.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Offene Zahlungen wer" & _
        "den berücksichtigt und abgezogen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AOZ, UltraToolTipInfo37)
        Me.CB_AOZ.UseVisualStyleBackColor = True
        '
        'SB_VT
        '
        Me.SB_VT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_VT.Location = New System.Drawing.Point(240, 440)
        Me.SB_VT.Margin = New System.Windows.Forms.Padding(4)
        Me.SB_VT.Name = "SB_VT"
        Me.SB_VT.Size = New System.Drawing.Size(21, 19)
        Me.SB_VT.TabIndex = 24
        Me.SB_VT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        UltraToolTipInfo38.ToolTipText = "Anzahl der Ausfertigungen [-->Verteiler] z.B. Original, Duplikat..."
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_VT, UltraToolTipInfo38)
        Me.SB_VT.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SB_VT.Visible = False
        '
        'B_KABAZ111
        '
        Me.B_KABAZ111.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_KABAZ111.iBSHilfe_Einsprung = Nothing
        Me.B_KABAZ111.iBSMerkmal01 = Nothing
        Me.B_KABAZ111.iBSMerkmal02 = Nothing
        Me.B_KABAZ111.Location = New System.Drawing.Point(356, 108)
        Me.B_KABAZ111.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KABAZ111.Name = "B_KABAZ111"
        Me.B_KABAZ111.Size = New System.Drawing.Size(202, 50)
        Me.B_KABAZ111.TabIndex = 457
        Me.B_KABAZ111.TabStop = False
        Me.B_KABAZ111.Text = "Rechnungen"
        UltraToolTipInfo39.ToolTipTextFormatted = "Verwalten der vorhandenen Rechnungen (z.B. Erhaltene Zahlungen...), wenn keine " & _
        "eigene FiBu vorhanden ist."
        UltraToolTipInfo39.ToolTipTitle = "Rechnungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KABAZ111, UltraToolTipInfo39)
        '
        'PLANER
        '
        Me.PLANER.AcceptsReturn = True
        Me.PLANER.AutoSize = False
        Me.PLANER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PLANER.iBSAutoSelect = False
        Me.PLANER.iBSFNr = 0
        Me.PLANER.iBSMerkmal01 = Nothing
        Me.PLANER.iBSMerkmal02 = Nothing
        Me.PLANER.iBSPruefStatus = Nothing
        Me.PLANER.iBSSMOD_ok = False
        Me.PLANER.Location = New System.Drawing.Point(285, 516)
        Me.PLANER.Margin = New System.Windows.Forms.Padding(4)
        Me.PLANER.Multiline = True
        Me.PLANER.Name = "PLANER"
        Me.PLANER.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.PLANER.Size = New System.Drawing.Size(273, 80)
        Me.PLANER.TabIndex = 41
        '
        'CB_AEZ
        '
        Me.CB_AEZ.iBSMerkmal01 = Nothing
        Me.CB_AEZ.iBSMerkmal02 = Nothing
        Me.CB_AEZ.Location = New System.Drawing.Point(328, 331)
        Me.CB_AEZ.Name = "CB_AEZ"
        Me.CB_AEZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AEZ.Size = New System.Drawing.Size(230, 25)
        Me.CB_AEZ.TabIndex = 26
        Me.CB_AEZ.Text = "Abzug erhaltener Zahlungen"
        Me.CB_AEZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo40.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Erhaltene Zahlungen w" & _
        "erden berücksichtigt und abgezogen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AEZ, UltraToolTipInfo40)
        Me.CB_AEZ.UseVisualStyleBackColor = True
        '
        'B_TAUSCHEN
        '
        Me.B_TAUSCHEN.Image = CType(resources.GetObject("B_TAUSCHEN.Image"), System.Drawing.Image)
        Me.B_TAUSCHEN.Location = New System.Drawing.Point(233, 489)
        Me.B_TAUSCHEN.Name = "B_TAUSCHEN"
        Me.B_TAUSCHEN.Size = New System.Drawing.Size(27, 25)
        Me.B_TAUSCHEN.TabIndex = 442
        Me.B_TAUSCHEN.TabStop = False
        UltraToolTipInfo41.ToolTipText = "Adressen tauschen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TAUSCHEN, UltraToolTipInfo41)
        Me.B_TAUSCHEN.UseVisualStyleBackColor = True
        '
        'CB_LT
        '
        Me.CB_LT.iBSMerkmal01 = Nothing
        Me.CB_LT.iBSMerkmal02 = Nothing
        Me.CB_LT.Location = New System.Drawing.Point(3, 331)
        Me.CB_LT.Name = "CB_LT"
        Me.CB_LT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LT.Size = New System.Drawing.Size(230, 25)
        Me.CB_LT.TabIndex = 20
        Me.CB_LT.Text = "Mit Langtexten"
        Me.CB_LT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_LT.UseVisualStyleBackColor = True
        '
        'IBSLabel21
        '
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(12, 489)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(51, 25)
        Me.IBSLabel21.TabIndex = 443
        Me.IBSLabel21.Text = "An:"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_PLANER
        '
        Me.B_PLANER.Image = My.Resources.Resources.srch_16
        Me.B_PLANER.Location = New System.Drawing.Point(531, 489)
        Me.B_PLANER.Name = "B_PLANER"
        Me.B_PLANER.Size = New System.Drawing.Size(27, 25)
        Me.B_PLANER.TabIndex = 445
        Me.B_PLANER.TabStop = False
        UltraToolTipInfo42.ToolTipText = "Adresse suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PLANER, UltraToolTipInfo42)
        Me.B_PLANER.UseVisualStyleBackColor = True
        '
        'LB_Kommentar
        '
        Me.LB_Kommentar.iBSMerkmal01 = Nothing
        Me.LB_Kommentar.iBSMerkmal02 = Nothing
        Me.LB_Kommentar.Location = New System.Drawing.Point(3, 233)
        Me.LB_Kommentar.Name = "LB_Kommentar"
        Me.LB_Kommentar.Size = New System.Drawing.Size(114, 25)
        Me.LB_Kommentar.TabIndex = 455
        Me.LB_Kommentar.Text = "Kommentar"
        Me.LB_Kommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_BAUHERR
        '
        Me.B_BAUHERR.Image = My.Resources.Resources.srch_16
        Me.B_BAUHERR.Location = New System.Drawing.Point(260, 489)
        Me.B_BAUHERR.Name = "B_BAUHERR"
        Me.B_BAUHERR.Size = New System.Drawing.Size(27, 25)
        Me.B_BAUHERR.TabIndex = 446
        Me.B_BAUHERR.TabStop = False
        UltraToolTipInfo43.ToolTipText = "Adresse suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUHERR, UltraToolTipInfo43)
        Me.B_BAUHERR.UseVisualStyleBackColor = True
        '
        'IBSLabel32
        '
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(285, 489)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel32.TabIndex = 447
        Me.IBSLabel32.Text = "Über:"
        Me.IBSLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Ausführung
        '
        Me.LB_Ausführung.iBSMerkmal01 = Nothing
        Me.LB_Ausführung.iBSMerkmal02 = Nothing
        Me.LB_Ausführung.Location = New System.Drawing.Point(3, 158)
        Me.LB_Ausführung.Name = "LB_Ausführung"
        Me.LB_Ausführung.Size = New System.Drawing.Size(114, 25)
        Me.LB_Ausführung.TabIndex = 453
        Me.LB_Ausführung.Text = "Ausführung"
        Me.LB_Ausführung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_BLBIS
        '
        Me.H_BLBIS.AutoSize = False
        Me.H_BLBIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLBIS.iBSAutoSelect = False
        Me.H_BLBIS.iBSFNr = 0
        Me.H_BLBIS.iBSMerkmal01 = Nothing
        Me.H_BLBIS.iBSMerkmal02 = Nothing
        Me.H_BLBIS.iBSPruefStatus = Nothing
        Me.H_BLBIS.iBSSMOD_ok = False
        Me.H_BLBIS.Location = New System.Drawing.Point(236, 133)
        Me.H_BLBIS.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLBIS.MaxLength = 10
        Me.H_BLBIS.Name = "H_BLBIS"
        Me.H_BLBIS.Size = New System.Drawing.Size(120, 25)
        Me.H_BLBIS.TabIndex = 8
        UltraToolTipInfo44.ToolTipTextFormatted = "Bis zu diesem Aufmaßblatt | Abrechnungseinheit werden die Mengen berücksichtigt."
        UltraToolTipInfo44.ToolTipTitle = "Aufmaßblatt/Abrechnungseinheit"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLBIS, UltraToolTipInfo44)
        '
        'H_BLVON
        '
        Me.H_BLVON.AutoSize = False
        Me.H_BLVON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLVON.iBSAutoSelect = False
        Me.H_BLVON.iBSFNr = 0
        Me.H_BLVON.iBSMerkmal01 = Nothing
        Me.H_BLVON.iBSMerkmal02 = Nothing
        Me.H_BLVON.iBSPruefStatus = Nothing
        Me.H_BLVON.iBSSMOD_ok = False
        Me.H_BLVON.Location = New System.Drawing.Point(116, 133)
        Me.H_BLVON.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLVON.MaxLength = 10
        Me.H_BLVON.Name = "H_BLVON"
        Me.H_BLVON.Size = New System.Drawing.Size(120, 25)
        Me.H_BLVON.TabIndex = 7

    End Sub

End Class
