Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo126 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werd" &
        "en.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo127 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo128 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo129 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo130 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schmierstofffaktor für dieses Gerät.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo131 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verbrauch des Gerätes in Ltr / KW x Stunden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo132 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Leistung dieses Gerätes in KW", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo133 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto in der Betriebsbuchhaltung.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo134 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wie lange halten die Reifen [Stunden].", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo135 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gewicht des Gerätes in Tonnen bzw. Megagramm.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo136 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Monatliche Einsatzstunden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo137 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Jahr der Anschaffung.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo138 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anschaffungskosten für dieses Gerät.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'GB_ALG
        '
        Me.GB_ALG.Controls.Add(Me.DD_KA_MA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel26)
        Me.GB_ALG.Controls.Add(Me.DD_GRUPPE)
        Me.GB_ALG.Controls.Add(Me.IBSLabel25)
        Me.GB_ALG.Controls.Add(Me.IBSLabel24)
        Me.GB_ALG.Controls.Add(Me.IBSLabel23)
        Me.GB_ALG.Controls.Add(Me.IBSLabel22)
        Me.GB_ALG.Controls.Add(Me.GroupBox3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel21)
        Me.GB_ALG.Controls.Add(Me.IBSLabel20)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.IBSLabel18)
        Me.GB_ALG.Controls.Add(Me.IBSLabel17)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.IBSLabel15)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.B_LO)
        Me.GB_ALG.Controls.Add(Me.LO_GRU)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.A_KOS_LO)
        Me.GB_ALG.Controls.Add(Me.DD_KT_LO)
        Me.GB_ALG.Controls.Add(Me.DD_KA_LO)
        Me.GB_ALG.Controls.Add(Me.MA_EP)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.GroupBox1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.LO_STD)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.H_ME)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 70)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(790, 549)
        Me.GB_ALG.TabIndex = 291
        '
        'PANEL_VOR
        '
        Me.PANEL_VOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PANEL_VOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PANEL_VOR.Controls.Add(Me.GB_VOR)
        Me.PANEL_VOR.Location = New System.Drawing.Point(0, 308)
        Me.PANEL_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_VOR.Name = "PANEL_VOR"
        Me.PANEL_VOR.Size = New System.Drawing.Size(602, 245)
        Me.PANEL_VOR.TabIndex = 827
        Me.PANEL_VOR.Visible = False
        '
        'GB_VOR
        '
        Me.GB_VOR.Controls.Add(Me.IBSLabel3)
        Me.GB_VOR.Controls.Add(Me.DD_DRU)
        Me.GB_VOR.Controls.Add(Me.DD_DV)
        Me.GB_VOR.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_VOR.Controls.Add(Me.IBSLabel1)
        Me.GB_VOR.Controls.Add(Me.CB_VOR)
        Me.GB_VOR.Controls.Add(Me.CB_DRD)
        Me.GB_VOR.Controls.Add(Me.CB_PDF)
        Me.GB_VOR.Controls.Add(Me.GroupBox6)
        Me.GB_VOR.Controls.Add(Me.LB_BIS)
        Me.GB_VOR.Controls.Add(Me.GE_BIS)
        Me.GB_VOR.Controls.Add(Me.IBSLabel44)
        Me.GB_VOR.Controls.Add(Me.LB_VON)
        Me.GB_VOR.Controls.Add(Me.GE_VON)
        Me.GB_VOR.Controls.Add(Me.OZ_Label)
        Me.GB_VOR.Controls.Add(Me.B_AB)
        Me.GB_VOR.Controls.Add(Me.B_OK)
        Me.GB_VOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_VOR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GB_VOR.Location = New System.Drawing.Point(0, 0)
        Me.GB_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Name = "GB_VOR"
        Me.GB_VOR.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Size = New System.Drawing.Size(600, 243)
        Me.GB_VOR.TabIndex = 0
        Me.GB_VOR.TabStop = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(259, 150)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel3.TabIndex = 490
        Me.IBSLabel3.Text = "Drucker"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(259, 177)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(310, 24)
        Me.DD_DRU.TabIndex = 489
        UltraToolTipInfo126.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" &
    "rden."
        UltraToolTipInfo126.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo126)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance43
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance50
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance53
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(7, 177)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(238, 25)
        Me.DD_DV.TabIndex = 108
        Me.DD_DV.TabStop = False
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(7, 149)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(412, 25)
        Me.LB_Druckvorlagen.TabIndex = 486
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 124)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel1.TabIndex = 555
        Me.IBSLabel1.Text = "Art der Druckausgabe"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(359, 124)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 107
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo127.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo127)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(259, 124)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 106
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo128.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo128)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(159, 124)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(100, 25)
        Me.CB_PDF.TabIndex = 105
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo129.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo129)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 76)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(565, 2)
        Me.GroupBox6.TabIndex = 480
        Me.GroupBox6.TabStop = False
        '
        'LB_BIS
        '
        Me.LB_BIS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_BIS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_BIS.iBSMerkmal01 = Nothing
        Me.LB_BIS.iBSMerkmal02 = Nothing
        Me.LB_BIS.Location = New System.Drawing.Point(207, 44)
        Me.LB_BIS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BIS.Name = "LB_BIS"
        Me.LB_BIS.Size = New System.Drawing.Size(367, 25)
        Me.LB_BIS.TabIndex = 280
        Me.LB_BIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GE_BIS
        '
        Me.GE_BIS.AutoSize = False
        Me.GE_BIS.CharacterCasing = CharacterCasing.Upper
        Me.GE_BIS.iBSAutoSelect = False
        Me.GE_BIS.iBSFNr = 0
        Me.GE_BIS.iBSMerkmal01 = Nothing
        Me.GE_BIS.iBSMerkmal02 = Nothing
        Me.GE_BIS.iBSPruefStatus = Nothing
        Me.GE_BIS.iBSSMOD_ok = False
        Me.GE_BIS.Location = New System.Drawing.Point(107, 44)
        Me.GE_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GE_BIS.MaxLength = 10
        Me.GE_BIS.Name = "GE_BIS"
        Me.GE_BIS.Size = New System.Drawing.Size(100, 25)
        Me.GE_BIS.TabIndex = 101
        '
        'IBSLabel44
        '
        Me.IBSLabel44.iBSMerkmal01 = Nothing
        Me.IBSLabel44.iBSMerkmal02 = Nothing
        Me.IBSLabel44.Location = New System.Drawing.Point(7, 44)
        Me.IBSLabel44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel44.Name = "IBSLabel44"
        Me.IBSLabel44.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel44.TabIndex = 279
        Me.IBSLabel44.Text = "Gerät Bis"
        Me.IBSLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_VON
        '
        Me.LB_VON.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_VON.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_VON.iBSMerkmal01 = Nothing
        Me.LB_VON.iBSMerkmal02 = Nothing
        Me.LB_VON.Location = New System.Drawing.Point(207, 19)
        Me.LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_VON.Name = "LB_VON"
        Me.LB_VON.Size = New System.Drawing.Size(367, 25)
        Me.LB_VON.TabIndex = 277
        Me.LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GE_VON
        '
        Me.GE_VON.AutoSize = False
        Me.GE_VON.CharacterCasing = CharacterCasing.Upper
        Me.GE_VON.iBSAutoSelect = False
        Me.GE_VON.iBSFNr = 0
        Me.GE_VON.iBSMerkmal01 = Nothing
        Me.GE_VON.iBSMerkmal02 = Nothing
        Me.GE_VON.iBSPruefStatus = Nothing
        Me.GE_VON.iBSSMOD_ok = False
        Me.GE_VON.Location = New System.Drawing.Point(107, 19)
        Me.GE_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.GE_VON.MaxLength = 10
        Me.GE_VON.Name = "GE_VON"
        Me.GE_VON.Size = New System.Drawing.Size(100, 25)
        Me.GE_VON.TabIndex = 100
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(7, 19)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(100, 25)
        Me.OZ_Label.TabIndex = 276
        Me.OZ_Label.Text = "Gerät Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_AB
        '
        Me.B_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_AB.Location = New System.Drawing.Point(7, 208)
        Me.B_AB.Name = "B_AB"
        Me.B_AB.Size = New System.Drawing.Size(120, 25)
        Me.B_AB.TabIndex = 109
        Me.B_AB.Text = "Abbruch"
        Me.B_AB.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_OK.Location = New System.Drawing.Point(127, 208)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(120, 25)
        Me.B_OK.TabIndex = 110
        Me.B_OK.Text = "Drucken"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'IBSLabel43
        '
        Me.IBSLabel43.iBSMerkmal01 = Nothing
        Me.IBSLabel43.iBSMerkmal02 = Nothing
        Me.IBSLabel43.Location = New System.Drawing.Point(678, 413)
        Me.IBSLabel43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel43.Name = "IBSLabel43"
        Me.IBSLabel43.Size = New System.Drawing.Size(30, 25)
        Me.IBSLabel43.TabIndex = 441
        Me.IBSLabel43.Text = "KW"
        Me.IBSLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel42
        '
        Me.IBSLabel42.iBSMerkmal01 = Nothing
        Me.IBSLabel42.iBSMerkmal02 = Nothing
        Me.IBSLabel42.Location = New System.Drawing.Point(109, 488)
        Me.IBSLabel42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel42.Name = "IBSLabel42"
        Me.IBSLabel42.Size = New System.Drawing.Size(30, 25)
        Me.IBSLabel42.TabIndex = 440
        Me.IBSLabel42.Text = "Mg"
        Me.IBSLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel41
        '
        Me.IBSLabel41.iBSMerkmal01 = Nothing
        Me.IBSLabel41.iBSMerkmal02 = Nothing
        Me.IBSLabel41.Location = New System.Drawing.Point(368, 388)
        Me.IBSLabel41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel41.Name = "IBSLabel41"
        Me.IBSLabel41.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel41.TabIndex = 439
        Me.IBSLabel41.Text = "h"
        Me.IBSLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCHMIFA
        '
        Me.SCHMIFA.AutoSize = False
        Me.SCHMIFA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHMIFA.iBSAutoSelect = True
        Me.SCHMIFA.iBSFNr = 0
        Me.SCHMIFA.iBSMerkmal01 = Nothing
        Me.SCHMIFA.iBSMerkmal02 = Nothing
        Me.SCHMIFA.iBSPruefStatus = Nothing
        Me.SCHMIFA.iBSSMOD_ok = False
        Me.SCHMIFA.Location = New System.Drawing.Point(678, 463)
        Me.SCHMIFA.MaskInput = "nnn,nnn.nnn"
        Me.SCHMIFA.Name = "SCHMIFA"
        Me.SCHMIFA.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SCHMIFA.Size = New System.Drawing.Size(100, 25)
        Me.SCHMIFA.TabIndex = 72
        Me.SCHMIFA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo130.ToolTipText = "Schmierstofffaktor für dieses Gerät."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHMIFA, UltraToolTipInfo130)
        '
        'VERBRAUCH
        '
        Me.VERBRAUCH.AutoSize = False
        Me.VERBRAUCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VERBRAUCH.iBSAutoSelect = True
        Me.VERBRAUCH.iBSFNr = 0
        Me.VERBRAUCH.iBSMerkmal01 = Nothing
        Me.VERBRAUCH.iBSMerkmal02 = Nothing
        Me.VERBRAUCH.iBSPruefStatus = Nothing
        Me.VERBRAUCH.iBSSMOD_ok = False
        Me.VERBRAUCH.Location = New System.Drawing.Point(678, 438)
        Me.VERBRAUCH.MaskInput = "nnn,nnn.nnn"
        Me.VERBRAUCH.Name = "VERBRAUCH"
        Me.VERBRAUCH.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.VERBRAUCH.Size = New System.Drawing.Size(100, 25)
        Me.VERBRAUCH.TabIndex = 71
        Me.VERBRAUCH.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo131.ToolTipText = "Verbrauch des Gerätes in Ltr / KW x Stunden."
        Me.UTOOLTIP.SetUltraToolTip(Me.VERBRAUCH, UltraToolTipInfo131)
        '
        'LSTG
        '
        Me.LSTG.AutoSize = False
        Me.LSTG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSTG.iBSAutoSelect = True
        Me.LSTG.iBSFNr = 0
        Me.LSTG.iBSMerkmal01 = Nothing
        Me.LSTG.iBSMerkmal02 = Nothing
        Me.LSTG.iBSPruefStatus = Nothing
        Me.LSTG.iBSSMOD_ok = False
        Me.LSTG.Location = New System.Drawing.Point(728, 413)
        Me.LSTG.MaskInput = "nnn"
        Me.LSTG.Name = "LSTG"
        Me.LSTG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LSTG.Size = New System.Drawing.Size(50, 25)
        Me.LSTG.TabIndex = 70
        Me.LSTG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo132.ToolTipText = "Leistung dieses Gerätes in KW"
        Me.UTOOLTIP.SetUltraToolTip(Me.LSTG, UltraToolTipInfo132)
        '
        'SAKO
        '
        Me.SAKO.AutoSize = False
        Me.SAKO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SAKO.iBSAutoSelect = True
        Me.SAKO.iBSFNr = 0
        Me.SAKO.iBSMerkmal01 = Nothing
        Me.SAKO.iBSMerkmal02 = Nothing
        Me.SAKO.iBSPruefStatus = Nothing
        Me.SAKO.iBSSMOD_ok = False
        Me.SAKO.Location = New System.Drawing.Point(403, 413)
        Me.SAKO.MaskInput = "nnnnnnnnnn"
        Me.SAKO.Name = "SAKO"
        Me.SAKO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SAKO.Size = New System.Drawing.Size(80, 25)
        Me.SAKO.TabIndex = 61
        Me.SAKO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo133.ToolTipText = "Sachkonto in der Betriebsbuchhaltung."
        Me.UTOOLTIP.SetUltraToolTip(Me.SAKO, UltraToolTipInfo133)
        '
        'STD_REIFEN
        '
        Me.STD_REIFEN.AutoSize = False
        Me.STD_REIFEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STD_REIFEN.iBSAutoSelect = True
        Me.STD_REIFEN.iBSFNr = 0
        Me.STD_REIFEN.iBSMerkmal01 = Nothing
        Me.STD_REIFEN.iBSMerkmal02 = Nothing
        Me.STD_REIFEN.iBSPruefStatus = Nothing
        Me.STD_REIFEN.iBSSMOD_ok = False
        Me.STD_REIFEN.Location = New System.Drawing.Point(403, 388)
        Me.STD_REIFEN.MaskInput = "nnnnnn"
        Me.STD_REIFEN.Name = "STD_REIFEN"
        Me.STD_REIFEN.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.STD_REIFEN.Size = New System.Drawing.Size(80, 25)
        Me.STD_REIFEN.TabIndex = 60
        Me.STD_REIFEN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo134.ToolTipText = "Wie lange halten die Reifen [Stunden]."
        Me.UTOOLTIP.SetUltraToolTip(Me.STD_REIFEN, UltraToolTipInfo134)
        '
        'GEWICHT
        '
        Me.GEWICHT.AutoSize = False
        Me.GEWICHT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GEWICHT.iBSAutoSelect = True
        Me.GEWICHT.iBSFNr = 0
        Me.GEWICHT.iBSMerkmal01 = Nothing
        Me.GEWICHT.iBSMerkmal02 = Nothing
        Me.GEWICHT.iBSPruefStatus = Nothing
        Me.GEWICHT.iBSSMOD_ok = False
        Me.GEWICHT.Location = New System.Drawing.Point(141, 488)
        Me.GEWICHT.MaskInput = "-nn,nnn,nnn.nn"
        Me.GEWICHT.Name = "GEWICHT"
        Me.GEWICHT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.GEWICHT.Size = New System.Drawing.Size(110, 25)
        Me.GEWICHT.TabIndex = 54
        Me.GEWICHT.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo135.ToolTipText = "Gewicht des Gerätes in Tonnen bzw. Megagramm."
        Me.UTOOLTIP.SetUltraToolTip(Me.GEWICHT, UltraToolTipInfo135)
        '
        'BGL
        '
        Me.BGL.AutoSize = False
        Me.BGL.iBSAutoSelect = True
        Me.BGL.iBSFNr = 0
        Me.BGL.iBSMerkmal01 = Nothing
        Me.BGL.iBSMerkmal02 = Nothing
        Me.BGL.iBSPruefStatus = Nothing
        Me.BGL.iBSSMOD_ok = False
        Me.BGL.Location = New System.Drawing.Point(141, 463)
        Me.BGL.Margin = New System.Windows.Forms.Padding(4)
        Me.BGL.MaxLength = 20
        Me.BGL.Name = "BGL"
        Me.BGL.Size = New System.Drawing.Size(110, 25)
        Me.BGL.TabIndex = 53
        Me.BGL.WordWrap = False
        '
        'STD_MON
        '
        Me.STD_MON.AutoSize = False
        Me.STD_MON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STD_MON.iBSAutoSelect = True
        Me.STD_MON.iBSFNr = 0
        Me.STD_MON.iBSMerkmal01 = Nothing
        Me.STD_MON.iBSMerkmal02 = Nothing
        Me.STD_MON.iBSPruefStatus = Nothing
        Me.STD_MON.iBSSMOD_ok = False
        Me.STD_MON.Location = New System.Drawing.Point(201, 438)
        Me.STD_MON.MaskInput = "nnn"
        Me.STD_MON.Name = "STD_MON"
        Me.STD_MON.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.STD_MON.Size = New System.Drawing.Size(50, 25)
        Me.STD_MON.TabIndex = 52
        Me.STD_MON.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo136.ToolTipText = "Monatliche Einsatzstunden."
        Me.UTOOLTIP.SetUltraToolTip(Me.STD_MON, UltraToolTipInfo136)
        '
        'AJAHR
        '
        Me.AJAHR.AutoSize = False
        Me.AJAHR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AJAHR.iBSAutoSelect = True
        Me.AJAHR.iBSFNr = 0
        Me.AJAHR.iBSMerkmal01 = Nothing
        Me.AJAHR.iBSMerkmal02 = Nothing
        Me.AJAHR.iBSPruefStatus = Nothing
        Me.AJAHR.iBSSMOD_ok = False
        Me.AJAHR.Location = New System.Drawing.Point(201, 413)
        Me.AJAHR.MaskInput = "nnnn"
        Me.AJAHR.Name = "AJAHR"
        Me.AJAHR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.AJAHR.Size = New System.Drawing.Size(50, 25)
        Me.AJAHR.TabIndex = 51
        Me.AJAHR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo137.ToolTipText = "Jahr der Anschaffung."
        Me.UTOOLTIP.SetUltraToolTip(Me.AJAHR, UltraToolTipInfo137)
        '
        'ANSCHAFFUNG
        '
        Me.ANSCHAFFUNG.AutoSize = False
        Me.ANSCHAFFUNG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANSCHAFFUNG.iBSAutoSelect = True
        Me.ANSCHAFFUNG.iBSFNr = 0
        Me.ANSCHAFFUNG.iBSMerkmal01 = Nothing
        Me.ANSCHAFFUNG.iBSMerkmal02 = Nothing
        Me.ANSCHAFFUNG.iBSPruefStatus = Nothing
        Me.ANSCHAFFUNG.iBSSMOD_ok = False
        Me.ANSCHAFFUNG.Location = New System.Drawing.Point(141, 388)
        Me.ANSCHAFFUNG.MaskInput = "-nn,nnn,nnn.nn"
        Me.ANSCHAFFUNG.Name = "ANSCHAFFUNG"
        Me.ANSCHAFFUNG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ANSCHAFFUNG.Size = New System.Drawing.Size(110, 25)
        Me.ANSCHAFFUNG.TabIndex = 50
        Me.ANSCHAFFUNG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo138.ToolTipText = "Anschaffungskosten für dieses Gerät."
        Me.UTOOLTIP.SetUltraToolTip(Me.ANSCHAFFUNG, UltraToolTipInfo138)
        '
        'IBSLabel40
        '
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(272, 413)
        Me.IBSLabel40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(145, 25)
        Me.IBSLabel40.TabIndex = 438
        Me.IBSLabel40.Text = "Sachkonto"
        Me.IBSLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel39
        '
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(272, 388)
        Me.IBSLabel39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel39.TabIndex = 437
        Me.IBSLabel39.Text = "Reifeneinsatz"
        Me.IBSLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel38
        '
        Me.IBSLabel38.iBSMerkmal01 = Nothing
        Me.IBSLabel38.iBSMerkmal02 = Nothing
        Me.IBSLabel38.Location = New System.Drawing.Point(9, 488)
        Me.IBSLabel38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel38.Name = "IBSLabel38"
        Me.IBSLabel38.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel38.TabIndex = 436
        Me.IBSLabel38.Text = "Gewicht"
        Me.IBSLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel37
        '
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(9, 413)
        Me.IBSLabel37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel37.TabIndex = 435
        Me.IBSLabel37.Text = "Jahr"
        Me.IBSLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel36
        '
        Me.IBSLabel36.iBSMerkmal01 = Nothing
        Me.IBSLabel36.iBSMerkmal02 = Nothing
        Me.IBSLabel36.Location = New System.Drawing.Point(9, 438)
        Me.IBSLabel36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel36.Name = "IBSLabel36"
        Me.IBSLabel36.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel36.TabIndex = 434
        Me.IBSLabel36.Text = "Std/Monat"
        Me.IBSLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel35
        '
        Me.IBSLabel35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel35.iBSMerkmal01 = Nothing
        Me.IBSLabel35.iBSMerkmal02 = Nothing
        Me.IBSLabel35.Location = New System.Drawing.Point(537, 352)
        Me.IBSLabel35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel35.Name = "IBSLabel35"
        Me.IBSLabel35.Size = New System.Drawing.Size(108, 25)
        Me.IBSLabel35.TabIndex = 433
        Me.IBSLabel35.Text = "Σ"
        Me.IBSLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Location = New System.Drawing.Point(537, 346)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(243, 2)
        Me.GroupBox4.TabIndex = 432
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 383)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(770, 2)
        Me.GroupBox2.TabIndex = 431
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'A_SUMME
        '
        Me.A_SUMME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.A_SUMME.AutoSize = False
        Me.A_SUMME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_SUMME.iBSAutoSelect = True
        Me.A_SUMME.iBSFNr = 0
        Me.A_SUMME.iBSMerkmal01 = Nothing
        Me.A_SUMME.iBSMerkmal02 = Nothing
        Me.A_SUMME.iBSPruefStatus = Nothing
        Me.A_SUMME.iBSSMOD_ok = False
        Me.A_SUMME.Location = New System.Drawing.Point(671, 352)
        Me.A_SUMME.MaskInput = "-nn,nnn,nnn.nn"
        Me.A_SUMME.Name = "A_SUMME"
        Me.A_SUMME.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.A_SUMME.ReadOnly = True
        Me.A_SUMME.Size = New System.Drawing.Size(110, 25)
        Me.A_SUMME.TabIndex = 430
        Me.A_SUMME.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.A_SUMME.TabStop = False
        '
        'A_KOS_REIFEN
        '
        Me.A_KOS_REIFEN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.A_KOS_REIFEN.AutoSize = False
        Me.A_KOS_REIFEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_KOS_REIFEN.iBSAutoSelect = True
        Me.A_KOS_REIFEN.iBSFNr = 0
        Me.A_KOS_REIFEN.iBSMerkmal01 = Nothing
        Me.A_KOS_REIFEN.iBSMerkmal02 = Nothing
        Me.A_KOS_REIFEN.iBSPruefStatus = Nothing
        Me.A_KOS_REIFEN.iBSSMOD_ok = False
        Me.A_KOS_REIFEN.Location = New System.Drawing.Point(671, 315)
        Me.A_KOS_REIFEN.MaskInput = "-nn,nnn,nnn.nn"
        Me.A_KOS_REIFEN.Name = "A_KOS_REIFEN"
        Me.A_KOS_REIFEN.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.A_KOS_REIFEN.ReadOnly = True
        Me.A_KOS_REIFEN.Size = New System.Drawing.Size(110, 25)
        Me.A_KOS_REIFEN.TabIndex = 429
        Me.A_KOS_REIFEN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.A_KOS_REIFEN.TabStop = False
        '
        'FAKTOR_REIFEN
        '
        Me.FAKTOR_REIFEN.AutoSize = False
        Me.FAKTOR_REIFEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FAKTOR_REIFEN.iBSAutoSelect = True
        Me.FAKTOR_REIFEN.iBSFNr = 0
        Me.FAKTOR_REIFEN.iBSMerkmal01 = Nothing
        Me.FAKTOR_REIFEN.iBSMerkmal02 = Nothing
        Me.FAKTOR_REIFEN.iBSPruefStatus = Nothing
        Me.FAKTOR_REIFEN.iBSSMOD_ok = False
        Me.FAKTOR_REIFEN.Location = New System.Drawing.Point(537, 315)
        Me.FAKTOR_REIFEN.MaskInput = "-nnn,nnn.nnnn"
        Me.FAKTOR_REIFEN.Name = "FAKTOR_REIFEN"
        Me.FAKTOR_REIFEN.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.FAKTOR_REIFEN.Size = New System.Drawing.Size(110, 25)
        Me.FAKTOR_REIFEN.TabIndex = 47
        Me.FAKTOR_REIFEN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'DD_KA_REIFEN
        '
        Appearance55.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance55.FontData.BoldAsString = "True"
        Appearance55.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_REIFEN.Appearance = Appearance55
        Me.DD_KA_REIFEN.AutoSize = False
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_REIFEN.DisplayLayout.Appearance = Appearance56
        Me.DD_KA_REIFEN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_REIFEN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]

    End Sub

End Class
