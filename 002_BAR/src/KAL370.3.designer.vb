Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm
    'Erforderlich für den Windows Form-Designer
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart3()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim ToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach jedem Ausdruck -mit Verteiler- wird angehalten.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl der Ausfertigungen [-->Verteiler] z.B. Original, Duplikat...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Rechnung wird als eMailanhang verschickt [Nur PDF!]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim ToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert.", Infragistics.Win.ToolTipImage.[Error], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(261, 83)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 10
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(221, 83)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 9
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(181, 83)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 8
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(141, 83)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 7
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(4, 83)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel1.TabIndex = 480
        Me.IBSLabel1.Text = "Position Bis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(341, 58)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(100, 25)
        Me.POS_VON.TabIndex = 5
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
        Me.ST1_VON.Location = New System.Drawing.Point(301, 58)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 4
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
        Me.ST2_VON.Location = New System.Drawing.Point(261, 58)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 3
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
        Me.ST3_VON.Location = New System.Drawing.Point(221, 58)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 2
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
        Me.ST4_VON.Location = New System.Drawing.Point(181, 58)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 1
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
        Me.ST5_VON.Location = New System.Drawing.Point(141, 58)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 0
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(4, 58)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(107, 25)
        Me.OZ_Label.TabIndex = 479
        Me.OZ_Label.Text = "Position Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance1
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance15
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance18
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(572, 58)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(405, 220)
        Me.OZANZ.TabIndex = 466
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.Controls.Add(Me.IBSuGroupBox4)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 150)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox2.TabIndex = 372
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox4.TabIndex = 373
        '
        'CB_WARTEN
        '
        Me.CB_WARTEN.iBSMerkmal01 = Nothing
        Me.CB_WARTEN.iBSMerkmal02 = Nothing
        Me.CB_WARTEN.Location = New System.Drawing.Point(3, 573)
        Me.CB_WARTEN.Name = "CB_WARTEN"
        Me.CB_WARTEN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WARTEN.Size = New System.Drawing.Size(230, 25)
        Me.CB_WARTEN.TabIndex = 41
        Me.CB_WARTEN.Text = "Auf Verteiler warten"
        Me.CB_WARTEN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ToolTipInfo2.ToolTipText = "Aktiviert: Nach jedem Ausdruck -mit Verteiler- wird angehalten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WARTEN, ToolTipInfo2)
        Me.CB_WARTEN.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(7, 535)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox1.TabIndex = 372
        '
        'SB_VT
        '
        Me.SB_VT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_VT.Location = New System.Drawing.Point(331, 544)
        Me.SB_VT.Margin = New System.Windows.Forms.Padding(4)
        Me.SB_VT.Name = "SB_VT"
        Me.SB_VT.Size = New System.Drawing.Size(50, 22)
        Me.SB_VT.TabIndex = 40
        Me.SB_VT.TabStop = False
        Me.SB_VT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ToolTipInfo5.ToolTipText = "Anzahl der Ausfertigungen [-->Verteiler] z.B. Original, Duplikat..."
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_VT, ToolTipInfo5)
        Me.SB_VT.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SB_VT.Visible = False
        '
        'CB_EM
        '
        Me.CB_EM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_EM.iBSMerkmal01 = Nothing
        Me.CB_EM.iBSMerkmal02 = Nothing
        Me.CB_EM.Location = New System.Drawing.Point(394, 541)
        Me.CB_EM.Name = "CB_EM"
        Me.CB_EM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EM.Size = New System.Drawing.Size(120, 25)
        Me.CB_EM.TabIndex = 29
        Me.CB_EM.Text = "eMailversand"
        Me.CB_EM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ToolTipInfo6.ToolTipText = "Aktiviert: Die Rechnung wird als eMailanhang verschickt [Nur PDF!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EM, ToolTipInfo6)
        Me.CB_EM.UseVisualStyleBackColor = True
        Me.CB_EM.Visible = False
        '
        'H_BLBIS
        '
        Me.H_BLBIS.AutoSize = False
        Me.H_BLBIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLBIS.iBSAutoSelect = False
        Me.H_BLBIS.iBSFNr = 0
        Me.H_BLBIS.iBSMerkmal01 = Nothing
        Me.H_BLBIS.iBSMerkmal02 = Nothing
        Me.H_BLBIS.iBSPruefStatus = Nothing
        Me.H_BLBIS.iBSSMOD_ok = False
        Me.H_BLBIS.Location = New System.Drawing.Point(249, 155)
        Me.H_BLBIS.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLBIS.MaxLength = 10
        Me.H_BLBIS.Name = "H_BLBIS"
        Me.H_BLBIS.Size = New System.Drawing.Size(94, 25)
        Me.H_BLBIS.TabIndex = 21
        ToolTipInfo7.ToolTipTextFormatted = "Bis zu diesem Aufmaßblatt | Abrechnungseinheit werden die Mengen berücksichtigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLBIS, ToolTipInfo7)
        '
        'H_BLVON
        '
        Me.H_BLVON.AutoSize = False
        Me.H_BLVON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLVON.iBSAutoSelect = False
        Me.H_BLVON.iBSFNr = 0
        Me.H_BLVON.iBSMerkmal01 = Nothing
        Me.H_BLVON.iBSMerkmal02 = Nothing
        Me.H_BLVON.iBSPruefStatus = Nothing
        Me.H_BLVON.iBSSMOD_ok = False
        Me.H_BLVON.Location = New System.Drawing.Point(141, 155)
        Me.H_BLVON.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLVON.MaxLength = 10
        Me.H_BLVON.Name = "H_BLVON"
        Me.H_BLVON.Size = New System.Drawing.Size(94, 25)
        Me.H_BLVON.TabIndex = 20
        ToolTipInfo8.ToolTipTextFormatted = "Ab diesem Aufmaßblatt | Abrechnungseinheit werden die Mengen berücksichtigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLVON, ToolTipInfo8)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(4, 155)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(114, 25)
        Me.IBSLabel7.TabIndex = 449
        Me.IBSLabel7.Text = "Blatt Von/Bis"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BLANZ
        '
        Me.BLANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = Appearance20
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = Appearance21
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance22
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance23.BackColor2 = System.Drawing.SystemColors.Control
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance23
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance24
        Appearance25.BackColor = System.Drawing.SystemColors.Highlight
        Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance25
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance26
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Appearance27.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = Appearance27
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance29.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = Appearance30
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance31
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(572, 331)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(405, 268)
        Me.BLANZ.TabIndex = 427
        Me.BLANZ.Visible = False
        '
        'GB_AUS
        '
        Me.GB_AUS.Controls.Add(Me.CB_PFAD)
        Me.GB_AUS.Controls.Add(Me.CB_DRW)
        Me.GB_AUS.Controls.Add(Me.BA_ANZ)
        Me.GB_AUS.Controls.Add(Me.CB_VOR)
        Me.GB_AUS.Controls.Add(Me.CB_EXL)
        Me.GB_AUS.Controls.Add(Me.CB_PDF)
        Me.GB_AUS.Controls.Add(Me.CB_DRD)
        Me.GB_AUS.Controls.Add(Me.CB_BA)
        Me.GB_AUS.Controls.Add(Me.RTB)
        Me.GB_AUS.Location = New System.Drawing.Point(6, 603)
        Me.GB_AUS.Name = "GB_AUS"
        Me.GB_AUS.Size = New System.Drawing.Size(973, 48)
        Me.GB_AUS.TabIndex = 422
        Me.GB_AUS.TabStop = False
        Me.GB_AUS.Text = "Ausgabe"
        '
        'CB_PFAD
        '
        Me.CB_PFAD.iBSMerkmal01 = Nothing
        Me.CB_PFAD.iBSMerkmal02 = Nothing
        Me.CB_PFAD.Location = New System.Drawing.Point(943, 16)
        Me.CB_PFAD.Name = "CB_PFAD"
        Me.CB_PFAD.Size = New System.Drawing.Size(20, 25)
        Me.CB_PFAD.TabIndex = 460
        ToolTipInfo9.ToolTipImage = Infragistics.Win.ToolTipImage.[Error]
        ToolTipInfo9.ToolTipText = "Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PFAD, ToolTipInfo9)
        Me.CB_PFAD.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(179, 16)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 457
        Me.CB_DRW.TabStop = False
        ToolTipInfo13.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Der Druck wird&edsp;&edsp;auf einen noch zu wählenden Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, ToolTipInfo13)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'BA_ANZ
        '
        Me.BA_ANZ.AutoSize = False
        Me.BA_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ANZ.iBSAutoSelect = False
        Me.BA_ANZ.iBSFNr = 0
        Me.BA_ANZ.iBSMerkmal01 = Nothing
        Me.BA_ANZ.iBSMerkmal02 = Nothing
        Me.BA_ANZ.iBSPruefStatus = Nothing
        Me.BA_ANZ.iBSSMOD_ok = False
        Me.BA_ANZ.Location = New System.Drawing.Point(661, 16)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(280, 25)
        Me.BA_ANZ.TabIndex = 456
        Me.BA_ANZ.WordWrap = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(227, 16)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 52
        Me.CB_VOR.Text = "Vorschau"
        ToolTipInfo3.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, ToolTipInfo3)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(327, 16)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(100, 25)
        Me.CB_EXL.TabIndex = 53
        Me.CB_EXL.TabStop = False
        Me.CB_EXL.Text = "Excel"
        ToolTipInfo4.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Die Ausgabe erfolgt nach Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, ToolTipInfo4)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(19, 16)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        ToolTipInfo10.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Es wird eine PDF Ansicht erzeugt und angezeigt.&edsp;"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, ToolTipInfo10)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(79, 16)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        ToolTipInfo11.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Der Druck wird sofort auf dem gewählten Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, ToolTipInfo11)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(564, 16)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 54
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ToolTipInfo12.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> " & _
            "<br/>Die<span style=""text-decoration:underline;""> PDF Ausgabe</span> wird auto" & _
            "matisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, ToolTipInfo12)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(461, 15)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(64, 24)
        Me.RTB.TabIndex = 4
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(3, 330)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel13.TabIndex = 373
        Me.IBSLabel13.Text = "Unser Zeichen"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Year
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.H_DATUM.iBSAutoSelect = True
        Me.H_DATUM.iBSFNr = 0
        Me.H_DATUM.iBSMerkmal01 = Nothing
        Me.H_DATUM.iBSMerkmal02 = Nothing
        Me.H_DATUM.iBSPruefStatus = Nothing
        Me.H_DATUM.iBSSMOD_ok = False
        Me.H_DATUM.Location = New System.Drawing.Point(141, 252)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(120, 25)
        Me.H_DATUM.TabIndex = 27
        Me.H_DATUM.Value = Nothing
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(3, 321)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(970, 2)
        Me.IBSuGroupBox3.TabIndex = 371
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(4, 254)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(114, 25)
        Me.IBSLabel11.TabIndex = 368
        Me.IBSLabel11.Text = "Druckdatum"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 656)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(431, 25)
        Me.LB_Druckvorlagen.TabIndex = 25
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(437, 683)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(117, 25)
        Me.DRUVOR_KOM.TabIndex = 100
        ToolTipInfo14.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, ToolTipInfo14)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance41
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance42
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance43
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance44.BackColor2 = System.Drawing.SystemColors.Control
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance44
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
    End Sub
End Class
