Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Umsatzsteuerliste", Infragistics.Win.ToolTipImage.Info, "Umsatzsteuer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Debitorenliste", Infragistics.Win.ToolTipImage.Info, "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dieser Text wird auf der Rechnung/Angebot gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer der Abschlagsrechnung [1,2,...,999]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Art der Rechnung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRK300))
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("F3: Neuen Datensatz [Rechnung, Angebot oder Wartesaalrechnung] anlegen", Infragistics.Win.ToolTipImage.Info, "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.Info, "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anschrift aus der Kundennummer wird nur übernommen, wenn noch keine Adresse vorhanden is" &
                "t.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegkreis bei Rechnungen[Stammdaten-->008 Belegkreise]", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Entweder Rechnung oder Angebot oder Wartesaal]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        UltraToolTipInfo31.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo31.ToolTipText = "Aufrufen der Umsatzsteuerliste"
        UltraToolTipInfo31.ToolTipTitle = "Umsatzsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_USTNR, UltraToolTipInfo31)
        Me.B_USTNR.UseVisualStyleBackColor = True
        '
        'B_KD
        '
        Me.B_KD.Image = My.Resources.Resources.srch_16
        Me.B_KD.Location = New System.Drawing.Point(370, 112)
        Me.B_KD.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KD.Name = "B_KD"
        Me.B_KD.Size = New System.Drawing.Size(36, 25)
        Me.B_KD.TabIndex = 331
        UltraToolTipInfo33.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo33.ToolTipText = "Aufrufen der Debitorenliste"
        UltraToolTipInfo33.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KD, UltraToolTipInfo33)
        Me.B_KD.UseVisualStyleBackColor = True
        '
        'USTNR
        '
        Me.USTNR.AutoSize = False
        Me.USTNR.iBSAutoSelect = True
        Me.USTNR.iBSFNr = 0
        Me.USTNR.iBSMerkmal01 = Nothing
        Me.USTNR.iBSMerkmal02 = Nothing
        Me.USTNR.iBSPruefStatus = Nothing
        Me.USTNR.iBSSMOD_ok = False
        Me.USTNR.Location = New System.Drawing.Point(167, 235)
        Me.USTNR.Margin = New System.Windows.Forms.Padding(4)
        Me.USTNR.MaxLength = 3
        Me.USTNR.Name = "USTNR"
        Me.USTNR.Size = New System.Drawing.Size(60, 25)
        Me.USTNR.TabIndex = 8
        UltraToolTipInfo34.ToolTipTextFormatted = "Umsatzsteuerschlüssel (0,1,2...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.USTNR, UltraToolTipInfo34)
        Me.USTNR.WordWrap = False
        '
        'LB_Umsatzsteuer_ZB
        '
        Me.LB_Umsatzsteuer_ZB.iBSMerkmal01 = Nothing
        Me.LB_Umsatzsteuer_ZB.iBSMerkmal02 = Nothing
        Me.LB_Umsatzsteuer_ZB.Location = New System.Drawing.Point(11, 235)
        Me.LB_Umsatzsteuer_ZB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Umsatzsteuer_ZB.Name = "LB_Umsatzsteuer_ZB"
        Me.LB_Umsatzsteuer_ZB.Size = New System.Drawing.Size(143, 25)
        Me.LB_Umsatzsteuer_ZB.TabIndex = 330
        Me.LB_Umsatzsteuer_ZB.Text = "Umsatzsteuer | ZB"
        Me.LB_Umsatzsteuer_ZB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ART_TEXT
        '
        Me.ART_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ART_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ART_TEXT.iBSAutoSelect = False
        Me.ART_TEXT.iBSFNr = 0
        Me.ART_TEXT.iBSMerkmal01 = Nothing
        Me.ART_TEXT.iBSMerkmal02 = Nothing
        Me.ART_TEXT.iBSPruefStatus = Nothing
        Me.ART_TEXT.iBSSMOD_ok = False
        Me.ART_TEXT.Location = New System.Drawing.Point(567, 190)
        Me.ART_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.ART_TEXT.MaxLength = 255
        Me.ART_TEXT.Name = "ART_TEXT"
        Me.ART_TEXT.Size = New System.Drawing.Size(152, 21)
        Me.ART_TEXT.TabIndex = 6
        UltraToolTipInfo35.ToolTipText = "Dieser Text wird auf der Rechnung/Angebot gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.ART_TEXT, UltraToolTipInfo35)
        Me.ART_TEXT.WordWrap = False
        '
        'AZNR
        '
        Me.AZNR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AZNR.Location = New System.Drawing.Point(721, 191)
        Me.AZNR.Margin = New System.Windows.Forms.Padding(4)
        Me.AZNR.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.AZNR.Name = "AZNR"
        Me.AZNR.Size = New System.Drawing.Size(55, 20)
        Me.AZNR.TabIndex = 7
        UltraToolTipInfo36.ToolTipText = "Nummer der Abschlagsrechnung [1,2,...,999]"
        Me.UTOOLTIP.SetUltraToolTip(Me.AZNR, UltraToolTipInfo36)
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 227)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(790, 2)
        Me.GroupBox4.TabIndex = 329
        Me.GroupBox4.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 144)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(790, 2)
        Me.GroupBox2.TabIndex = 330
        Me.GroupBox2.TabStop = False
        '
        'DD_ART
        '
        Me.DD_ART.AutoSize = False
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_ART.DisplayLayout.Appearance = Appearance21
        Me.DD_ART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_ART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.DD_ART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.DD_ART.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_ART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_ART.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_ART.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.DD_ART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_ART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.CardAreaAppearance = Appearance27
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Appearance28.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_ART.DisplayLayout.Override.CellAppearance = Appearance28
        Me.DD_ART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_ART.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.DD_ART.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.DD_ART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_ART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.DD_ART.DisplayLayout.Override.RowAppearance = Appearance31
        Me.DD_ART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_ART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.DD_ART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_ART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_ART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_ART.iBSMerkmal01 = Nothing
        Me.DD_ART.iBSMerkmal02 = Nothing
        Me.DD_ART.Location = New System.Drawing.Point(167, 190)
        Me.DD_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_ART.Name = "DD_ART"
        Me.DD_ART.Size = New System.Drawing.Size(240, 25)
        Me.DD_ART.TabIndex = 5
        UltraToolTipInfo37.ToolTipText = "Art der Rechnung"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_ART, UltraToolTipInfo37)
        '
        'LB_Rechnungsart
        '
        Me.LB_Rechnungsart.iBSMerkmal01 = Nothing
        Me.LB_Rechnungsart.iBSMerkmal02 = Nothing
        Me.LB_Rechnungsart.Location = New System.Drawing.Point(11, 190)
        Me.LB_Rechnungsart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Rechnungsart.Name = "LB_Rechnungsart"
        Me.LB_Rechnungsart.Size = New System.Drawing.Size(149, 25)
        Me.LB_Rechnungsart.TabIndex = 328
        Me.LB_Rechnungsart.Text = "Rechnungsart"
        Me.LB_Rechnungsart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 178)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(790, 2)
        Me.GroupBox3.TabIndex = 327
        Me.GroupBox3.TabStop = False
        '
        'TEXT_07
        '
        Me.TEXT_07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_07.iBSAutoSelect = False
        Me.TEXT_07.iBSFNr = 0
        Me.TEXT_07.iBSMerkmal01 = Nothing
        Me.TEXT_07.iBSMerkmal02 = Nothing
        Me.TEXT_07.iBSPruefStatus = Nothing
        Me.TEXT_07.iBSSMOD_ok = False
        Me.TEXT_07.Location = New System.Drawing.Point(589, 112)
        Me.TEXT_07.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_07.MaxLength = 255
        Me.TEXT_07.Multiline = True
        Me.TEXT_07.Name = "TEXT_07"
        Me.TEXT_07.Size = New System.Drawing.Size(19, 25)
        Me.TEXT_07.TabIndex = 26
        Me.TEXT_07.Visible = False
        '
        'TEXT_06
        '
        Me.TEXT_06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_06.iBSAutoSelect = False
        Me.TEXT_06.iBSFNr = 0
        Me.TEXT_06.iBSMerkmal01 = Nothing
        Me.TEXT_06.iBSMerkmal02 = Nothing
        Me.TEXT_06.iBSPruefStatus = Nothing
        Me.TEXT_06.iBSSMOD_ok = False
        Me.TEXT_06.Location = New System.Drawing.Point(610, 112)
        Me.TEXT_06.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_06.MaxLength = 255
        Me.TEXT_06.Multiline = True
        Me.TEXT_06.Name = "TEXT_06"
        Me.TEXT_06.Size = New System.Drawing.Size(29, 25)
        Me.TEXT_06.TabIndex = 25
        Me.TEXT_06.Visible = False
        '
        'TEXT_05
        '
        Me.TEXT_05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_05.iBSAutoSelect = False
        Me.TEXT_05.iBSFNr = 0
        Me.TEXT_05.iBSMerkmal01 = Nothing
        Me.TEXT_05.iBSMerkmal02 = Nothing
        Me.TEXT_05.iBSPruefStatus = Nothing
        Me.TEXT_05.iBSSMOD_ok = False
        Me.TEXT_05.Location = New System.Drawing.Point(599, 112)
        Me.TEXT_05.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_05.MaxLength = 255
        Me.TEXT_05.Multiline = True
        Me.TEXT_05.Name = "TEXT_05"
        Me.TEXT_05.Size = New System.Drawing.Size(31, 25)
        Me.TEXT_05.TabIndex = 24
        Me.TEXT_05.Visible = False
        '
        'TEXT_04
        '
        Me.TEXT_04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_04.iBSAutoSelect = False
        Me.TEXT_04.iBSFNr = 0
        Me.TEXT_04.iBSMerkmal01 = Nothing
        Me.TEXT_04.iBSMerkmal02 = Nothing
        Me.TEXT_04.iBSPruefStatus = Nothing
        Me.TEXT_04.iBSSMOD_ok = False
        Me.TEXT_04.Location = New System.Drawing.Point(616, 112)
        Me.TEXT_04.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_04.MaxLength = 255
        Me.TEXT_04.Multiline = True
        Me.TEXT_04.Name = "TEXT_04"
        Me.TEXT_04.Size = New System.Drawing.Size(29, 25)
        Me.TEXT_04.TabIndex = 23
        Me.TEXT_04.Visible = False
        '
        'TEXT_03
        '
        Me.TEXT_03.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEXT_03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_03.iBSAutoSelect = False
        Me.TEXT_03.iBSFNr = 0
        Me.TEXT_03.iBSMerkmal01 = Nothing
        Me.TEXT_03.iBSMerkmal02 = Nothing
        Me.TEXT_03.iBSPruefStatus = Nothing
        Me.TEXT_03.iBSSMOD_ok = False
        Me.TEXT_03.Location = New System.Drawing.Point(545, 410)
        Me.TEXT_03.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_03.MaxLength = 255
        Me.TEXT_03.Multiline = True
        Me.TEXT_03.Name = "TEXT_03"
        Me.TEXT_03.Size = New System.Drawing.Size(231, 25)
        Me.TEXT_03.TabIndex = 25
        UltraToolTipInfo38.ToolTipTextFormatted = "Weiterer Zusatztext für diese Rechnung (=Betrefftext 3)."
        Me.UTOOLTIP.SetUltraToolTip(Me.TEXT_03, UltraToolTipInfo38)
        '
        'TEXT_02
        '
        Me.TEXT_02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_02.iBSAutoSelect = False
        Me.TEXT_02.iBSFNr = 0
        Me.TEXT_02.iBSMerkmal01 = Nothing
        Me.TEXT_02.iBSMerkmal02 = Nothing
        Me.TEXT_02.iBSPruefStatus = Nothing
        Me.TEXT_02.iBSSMOD_ok = False
        Me.TEXT_02.Location = New System.Drawing.Point(683, 112)
        Me.TEXT_02.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_02.MaxLength = 255
        Me.TEXT_02.Multiline = True
        Me.TEXT_02.Name = "TEXT_02"
        Me.TEXT_02.Size = New System.Drawing.Size(29, 25)
        Me.TEXT_02.TabIndex = 21
        Me.TEXT_02.Visible = False
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(370, 61)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 326
        UltraToolTipInfo39.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo39.ToolTipText = "F3: Neuen Datensatz [Rechnung, Angebot oder Wartesaalrechnung] anlegen"
        UltraToolTipInfo39.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo39)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'B_AG
        '
        Me.B_AG.Image = My.Resources.Resources.srch_16
        Me.B_AG.Location = New System.Drawing.Point(370, 138)
        Me.B_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.B_AG.Name = "B_AG"
        Me.B_AG.Size = New System.Drawing.Size(36, 25)
        Me.B_AG.TabIndex = 324
        Me.B_AG.TabStop = False
        UltraToolTipInfo40.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo40.ToolTipText = "Aufrufen der Adressverwaltung"
        UltraToolTipInfo40.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_AG, UltraToolTipInfo40)
        Me.B_AG.UseVisualStyleBackColor = True
        '
        'KD
        '
        Me.KD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KD.iBSAutoSelect = False
        Me.KD.iBSFNr = 0
        Me.KD.iBSMerkmal01 = Nothing
        Me.KD.iBSMerkmal02 = Nothing
        Me.KD.iBSPruefStatus = Nothing
        Me.KD.iBSSMOD_ok = False
        Me.KD.Location = New System.Drawing.Point(167, 112)
        Me.KD.Margin = New System.Windows.Forms.Padding(4)
        Me.KD.MaxLength = 10
        Me.KD.Name = "KD"
        Me.KD.Size = New System.Drawing.Size(203, 21)
        Me.KD.TabIndex = 1
        UltraToolTipInfo41.ToolTipText = "Die Anschrift aus der Kundennummer wird nur übernommen, wenn noch keine Adresse vo" &
    "rhanden ist."
        Me.UTOOLTIP.SetUltraToolTip(Me.KD, UltraToolTipInfo41)
        Me.KD.WordWrap = False
        '
        'LB_Kundenanschrift
        '
        Me.LB_Kundenanschrift.iBSMerkmal01 = Nothing
        Me.LB_Kundenanschrift.iBSMerkmal02 = Nothing
        Me.LB_Kundenanschrift.Location = New System.Drawing.Point(11, 138)
        Me.LB_Kundenanschrift.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Kundenanschrift.Name = "LB_Kundenanschrift"
        Me.LB_Kundenanschrift.Size = New System.Drawing.Size(135, 25)
        Me.LB_Kundenanschrift.TabIndex = 318
        Me.LB_Kundenanschrift.Text = "Kundenanschrift"
        Me.LB_Kundenanschrift.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_RNR
        '
        Me.H_RNR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_RNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_RNR.iBSAutoSelect = False
        Me.H_RNR.iBSFNr = 0
        Me.H_RNR.iBSMerkmal01 = Nothing
        Me.H_RNR.iBSMerkmal02 = Nothing
        Me.H_RNR.iBSPruefStatus = Nothing
        Me.H_RNR.iBSSMOD_ok = False
        Me.H_RNR.Location = New System.Drawing.Point(167, 61)
        Me.H_RNR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_RNR.MaxLength = 15
        Me.H_RNR.Name = "H_RNR"
        Me.H_RNR.Size = New System.Drawing.Size(203, 21)
        Me.H_RNR.TabIndex = 0
        Me.H_RNR.WordWrap = False
        '
        'LB_Kundennummer
        '
        Me.LB_Kundennummer.iBSMerkmal01 = Nothing
        Me.LB_Kundennummer.iBSMerkmal02 = Nothing
        Me.LB_Kundennummer.Location = New System.Drawing.Point(11, 112)
        Me.LB_Kundennummer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Kundennummer.Name = "LB_Kundennummer"
        Me.LB_Kundennummer.Size = New System.Drawing.Size(135, 25)
        Me.LB_Kundennummer.TabIndex = 315
        Me.LB_Kundennummer.Text = "Kundennummer"
        Me.LB_Kundennummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Rechnungsnummer
        '
        Me.LB_Rechnungsnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Rechnungsnummer.iBSMerkmal01 = Nothing
        Me.LB_Rechnungsnummer.iBSMerkmal02 = Nothing
        Me.LB_Rechnungsnummer.Location = New System.Drawing.Point(9, 61)
        Me.LB_Rechnungsnummer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Rechnungsnummer.Name = "LB_Rechnungsnummer"
        Me.LB_Rechnungsnummer.Size = New System.Drawing.Size(153, 25)
        Me.LB_Rechnungsnummer.TabIndex = 310
        Me.LB_Rechnungsnummer.Text = "Rechnungsnummer"
        Me.LB_Rechnungsnummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ART
        '
        Me.GB_ART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ART.Controls.Add(Me.DD_BKR)
        Me.GB_ART.Controls.Add(Me.LB_Belegkreis)
        Me.GB_ART.Controls.Add(Me.DD_TYP)
        Me.GB_ART.Controls.Add(Me.LB_Typ)
        Me.GB_ART.iBSHilfe_Einsprung = Nothing
        Me.GB_ART.iBSMerkmal01 = Nothing
        Me.GB_ART.iBSMerkmal02 = Nothing
        Me.GB_ART.Location = New System.Drawing.Point(0, 0)
        Me.GB_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ART.Name = "GB_ART"
        Me.GB_ART.Size = New System.Drawing.Size(795, 49)
        Me.GB_ART.TabIndex = 262
        '
        'DD_BKR
        '
        Me.DD_BKR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_BKR.AutoSize = False
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_BKR.DisplayLayout.Appearance = Appearance33
        Me.DD_BKR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_BKR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.DD_BKR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.DD_BKR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_BKR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_BKR.DisplayLayout.Override.ActiveCellAppearance = Appearance37
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_BKR.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.DD_BKR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_BKR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_BKR.DisplayLayout.Override.CellAppearance = Appearance40
        Me.DD_BKR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_BKR.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance42.TextHAlignAsString = "Left"
        Me.DD_BKR.DisplayLayout.Override.HeaderAppearance = Appearance42
        Me.DD_BKR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_BKR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Me.DD_BKR.DisplayLayout.Override.RowAppearance = Appearance43
        Me.DD_BKR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_BKR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.DD_BKR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_BKR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_BKR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_BKR.iBSMerkmal01 = Nothing
        Me.DD_BKR.iBSMerkmal02 = Nothing
        Me.DD_BKR.Location = New System.Drawing.Point(567, 10)
        Me.DD_BKR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_BKR.MaxDropDownItems = 25
        Me.DD_BKR.Name = "DD_BKR"
        Me.DD_BKR.Size = New System.Drawing.Size(212, 25)
        Me.DD_BKR.TabIndex = 101
        UltraToolTipInfo42.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo42.ToolTipText = "Belegkreis bei Rechnungen[Stammdaten-->008 Belegkreise]"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_BKR, UltraToolTipInfo42)
        '
        'LB_Belegkreis
        '
        Me.LB_Belegkreis.iBSMerkmal01 = Nothing
        Me.LB_Belegkreis.iBSMerkmal02 = Nothing
        Me.LB_Belegkreis.Location = New System.Drawing.Point(469, 10)
        Me.LB_Belegkreis.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Belegkreis.Name = "LB_Belegkreis"
        Me.LB_Belegkreis.Size = New System.Drawing.Size(84, 25)
        Me.LB_Belegkreis.TabIndex = 26
        Me.LB_Belegkreis.Text = "Belegkreis"
        Me.LB_Belegkreis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_TYP
        '
        Me.DD_TYP.AutoSize = False
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_TYP.DisplayLayout.Appearance = Appearance45
        Me.DD_TYP.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_TYP.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_TYP.DisplayLayout.GroupByBox.Appearance = Appearance46
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_TYP.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance47
        Me.DD_TYP.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance48.BackColor2 = System.Drawing.SystemColors.Control
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_TYP.DisplayLayout.GroupByBox.PromptAppearance = Appearance48
        Me.DD_TYP.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_TYP.DisplayLayout.MaxRowScrollRegions = 1
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_TYP.DisplayLayout.Override.ActiveCellAppearance = Appearance49
        Appearance50.BackColor = System.Drawing.SystemColors.Highlight
        Appearance50.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_TYP.DisplayLayout.Override.ActiveRowAppearance = Appearance50
        Me.DD_TYP.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_TYP.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Me.DD_TYP.DisplayLayout.Override.CardAreaAppearance = Appearance51
        Appearance52.BorderColor = System.Drawing.Color.Silver
        Appearance52.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_TYP.DisplayLayout.Override.CellAppearance = Appearance52
        Me.DD_TYP.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_TYP.DisplayLayout.Override.CellPadding = 0
        Appearance53.BackColor = System.Drawing.SystemColors.Control
        Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance53.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_TYP.DisplayLayout.Override.GroupByRowAppearance = Appearance53
        Appearance54.TextHAlignAsString = "Left"
        Me.DD_TYP.DisplayLayout.Override.HeaderAppearance = Appearance54
        Me.DD_TYP.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_TYP.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BorderColor = System.Drawing.Color.Silver
        Me.DD_TYP.DisplayLayout.Override.RowAppearance = Appearance55
        Me.DD_TYP.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance56.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_TYP.DisplayLayout.Override.TemplateAddRowAppearance = Appearance56
        Me.DD_TYP.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_TYP.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_TYP.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_TYP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_TYP.iBSMerkmal01 = Nothing
        Me.DD_TYP.iBSMerkmal02 = Nothing
        Me.DD_TYP.Location = New System.Drawing.Point(167, 10)
        Me.DD_TYP.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_TYP.Name = "DD_TYP"
        Me.DD_TYP.Size = New System.Drawing.Size(240, 25)
        Me.DD_TYP.TabIndex = 100
        UltraToolTipInfo43.ToolTipText = "Entweder Rechnung oder Angebot oder Wartesaal]"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_TYP, UltraToolTipInfo43)
        '
        'LB_Typ
        '
        Me.LB_Typ.iBSMerkmal01 = Nothing
        Me.LB_Typ.iBSMerkmal02 = Nothing
        Me.LB_Typ.Location = New System.Drawing.Point(9, 10)
        Me.LB_Typ.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Typ.Name = "LB_Typ"
        Me.LB_Typ.Size = New System.Drawing.Size(145, 25)
        Me.LB_Typ.TabIndex = 24
        Me.LB_Typ.Text = "Typ [Rechnung...]"
        Me.LB_Typ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OPANZ
        '
        Me.OPANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OPANZ.DisplayLayout.Appearance = Appearance57
        Me.OPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.OPANZ.DisplayLayout.GroupByBox.Appearance = Appearance58
        Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance59
        Me.OPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance60.BackColor2 = System.Drawing.SystemColors.Control
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance60
        Me.OPANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OPANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance61
        Appearance62.BackColor = System.Drawing.SystemColors.Highlight
        Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance62
        Me.OPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Me.OPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance63
        Appearance64.BorderColor = System.Drawing.Color.Silver
        Appearance64.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OPANZ.DisplayLayout.Override.CellAppearance = Appearance64
        Me.OPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OPANZ.DisplayLayout.Override.CellPadding = 0
        Appearance65.BackColor = System.Drawing.SystemColors.Control
        Appearance65.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance65.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.BorderColor = System.Drawing.SystemColors.Window
        Me.OPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance65
        Appearance66.TextHAlignAsString = "Left"
        Me.OPANZ.DisplayLayout.Override.HeaderAppearance = Appearance66
        Me.OPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
    End Sub

End Class
