Partial Class KABPR111
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart6()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
    Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Status des Projektes [Angebot, Auftrag...]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Projekt wird zum aktuellen Projekt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier angezeigte Font wird die für Projektbeschreibung eingestellt.", Infragistics.Win.ToolTipImage.[Default], "Font", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
    Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Daten der Bauakte", Infragistics.Win.ToolTipImage.[Default], "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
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
    Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Projekt ist für das Löschen gesperrt!", Infragistics.Win.ToolTipImage.[Default], "Löschsperre", Infragistics.Win.DefaultableBoolean.[Default])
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
    Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vertauschen Kurzbezeichnung 1 mit 2", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])

    Appearance24.BackColor = System.Drawing.SystemColors.Window
    Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
    DD_STATUS.DisplayLayout.Override.ActiveCellAppearance = Appearance24
    Appearance25.BackColor = System.Drawing.SystemColors.Highlight
    Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
    DD_STATUS.DisplayLayout.Override.ActiveRowAppearance = Appearance25
    DD_STATUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
    DD_STATUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    Appearance26.BackColor = System.Drawing.SystemColors.Window
    DD_STATUS.DisplayLayout.Override.CardAreaAppearance = Appearance26
    Appearance27.BorderColor = System.Drawing.Color.Silver
    Appearance27.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
    DD_STATUS.DisplayLayout.Override.CellAppearance = Appearance27
    DD_STATUS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
    DD_STATUS.DisplayLayout.Override.CellPadding = 0
    Appearance28.BackColor = System.Drawing.SystemColors.Control
    Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
    Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance28.BorderColor = System.Drawing.SystemColors.Window
    DD_STATUS.DisplayLayout.Override.GroupByRowAppearance = Appearance28
    Appearance29.TextHAlignAsString = "Left"
    DD_STATUS.DisplayLayout.Override.HeaderAppearance = Appearance29
    DD_STATUS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
    DD_STATUS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
    Appearance30.BackColor = System.Drawing.SystemColors.Window
    Appearance30.BorderColor = System.Drawing.Color.Silver
    DD_STATUS.DisplayLayout.Override.RowAppearance = Appearance30
    DD_STATUS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Appearance31.BackColor = System.Drawing.SystemColors.ControlLight
    DD_STATUS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance31
    DD_STATUS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    DD_STATUS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    DD_STATUS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
    DD_STATUS.iBSMerkmal01 = Nothing
    DD_STATUS.iBSMerkmal02 = Nothing
    DD_STATUS.Location = New System.Drawing.Point(112, 117)
    DD_STATUS.Name = "DD_STATUS"
    DD_STATUS.Size = New System.Drawing.Size(200, 25)
    DD_STATUS.TabIndex = 4
    UltraToolTipInfo37.ToolTipText = "Status des Projektes [Angebot, Auftrag...]"
    UTOOLTIP.SetUltraToolTip(DD_STATUS, UltraToolTipInfo37)
    H_BIETER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    H_BIETER.AutoSize = False
    H_BIETER.iBSAutoSelect = True
    H_BIETER.iBSFNr = 0
    H_BIETER.iBSMerkmal01 = Nothing
    H_BIETER.iBSMerkmal02 = Nothing
    H_BIETER.iBSPruefStatus = Nothing
    H_BIETER.iBSSMOD_ok = False
    H_BIETER.Location = New System.Drawing.Point(112, 256)
    H_BIETER.MaxLength = 255
    H_BIETER.Name = "H_BIETER"
    H_BIETER.Size = New System.Drawing.Size(350, 25)
    H_BIETER.TabIndex = 9
    H_BIETER.TabStop = False
    UltraToolTipInfo38.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo37.ToolTipTextFormatted")
    UltraToolTipInfo38.ToolTipTitle = "Adresse"
    UTOOLTIP.SetUltraToolTip(H_BIETER, UltraToolTipInfo38)
    H_BIETER.WordWrap = False
    PLANUNG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    PLANUNG.AutoSize = False
    PLANUNG.iBSAutoSelect = True
    PLANUNG.iBSFNr = 0
    PLANUNG.iBSMerkmal01 = Nothing
    PLANUNG.iBSMerkmal02 = Nothing
    PLANUNG.iBSPruefStatus = Nothing
    PLANUNG.iBSSMOD_ok = False
    PLANUNG.Location = New System.Drawing.Point(112, 231)
    PLANUNG.MaxLength = 255
    PLANUNG.Name = "PLANUNG"
    PLANUNG.Size = New System.Drawing.Size(350, 25)
    PLANUNG.TabIndex = 8
    PLANUNG.TabStop = False
    UltraToolTipInfo39.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo38.ToolTipTextFormatted")
    UltraToolTipInfo39.ToolTipTitle = "Adresse"
    UTOOLTIP.SetUltraToolTip(PLANUNG, UltraToolTipInfo39)
    PLANUNG.WordWrap = False
    BAUHERR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    BAUHERR.AutoSize = False
    BAUHERR.iBSAutoSelect = True
    BAUHERR.iBSFNr = 0
    BAUHERR.iBSMerkmal01 = Nothing
    BAUHERR.iBSMerkmal02 = Nothing
    BAUHERR.iBSPruefStatus = Nothing
    BAUHERR.iBSSMOD_ok = False
    BAUHERR.Location = New System.Drawing.Point(112, 206)
    BAUHERR.MaxLength = 255
    BAUHERR.Name = "BAUHERR"
    BAUHERR.Size = New System.Drawing.Size(350, 25)
    BAUHERR.TabIndex = 7
    BAUHERR.TabStop = False
    UltraToolTipInfo40.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo40.ToolTipTextFormatted")
    UltraToolTipInfo40.ToolTipTitle = "Adresse"
    UTOOLTIP.SetUltraToolTip(BAUHERR, UltraToolTipInfo40)
    BAUHERR.WordWrap = False
    F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    F4.Location = New System.Drawing.Point(388, 808)
    F4.Name = "F4"
    F4.Size = New System.Drawing.Size(280, 25)
    F4.TabIndex = 115
    F4.Text = "F4: -->Aktuelles Projekt"
    UltraToolTipInfo41.ToolTipText = "Diese Projekt wird zum aktuellen Projekt"
    UTOOLTIP.SetUltraToolTip(F4, UltraToolTipInfo41)
    B_FONT_PRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    B_FONT_PRO.Location = New System.Drawing.Point(0, 0)
    B_FONT_PRO.Name = "B_FONT_PRO"
    B_FONT_PRO.Size = New System.Drawing.Size(299, 25)
    B_FONT_PRO.TabIndex = 290
    B_FONT_PRO.Text = "Font 10"
    UltraToolTipInfo42.ToolTipText = "Der hier angezeigte Font wird die für Projektbeschreibung eingestellt."
    UltraToolTipInfo42.ToolTipTitle = "Font"
    UTOOLTIP.SetUltraToolTip(B_FONT_PRO, UltraToolTipInfo42)
    GB_BAK.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    GB_BAK.Controls.Add(B_AUFAB)
    GB_BAK.Controls.Add(BAANZ)
    GB_BAK.Controls.Add(B_BAUAKTE)
    GB_BAK.Controls.Add(LB_BAUAKTE)
    GB_BAK.Controls.Add(H_BAUAKTE)
    GB_BAK.iBSHilfe_Einsprung = Nothing
    GB_BAK.iBSMerkmal01 = Nothing
    GB_BAK.iBSMerkmal02 = Nothing
    GB_BAK.Location = New System.Drawing.Point(5, 0)
    GB_BAK.Name = "GB_BAK"
    GB_BAK.Size = New System.Drawing.Size(491, 96)
    GB_BAK.TabIndex = 289
    GB_BAK.Text = "Bauakte"
    B_AUFAB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    B_AUFAB.Image = CType(resources.GetObject("B_AUFAB.Image"), System.Drawing.Image)
    B_AUFAB.Location = New System.Drawing.Point(457, 20)
    B_AUFAB.Name = "B_AUFAB"
    B_AUFAB.Size = New System.Drawing.Size(27, 25)
    B_AUFAB.TabIndex = 275
    UltraToolTipInfo43.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
    UltraToolTipInfo43.ToolTipTitle = "Bauakte"
    UTOOLTIP.SetUltraToolTip(B_AUFAB, UltraToolTipInfo43)
    B_AUFAB.UseVisualStyleBackColor = True
    BAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance32.BackColor = System.Drawing.SystemColors.Window
    Appearance32.BorderColor = System.Drawing.SystemColors.InactiveCaption
    BAANZ.DisplayLayout.Appearance = Appearance32
    BAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    BAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
    Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
    Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance33.BorderColor = System.Drawing.SystemColors.Window
    BAANZ.DisplayLayout.GroupByBox.Appearance = Appearance33
    Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
    BAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
    BAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
    Appearance35.BackColor2 = System.Drawing.SystemColors.Control
    Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
    BAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
    BAANZ.DisplayLayout.MaxColScrollRegions = 1
    BAANZ.DisplayLayout.MaxRowScrollRegions = 1
    Appearance36.BackColor = System.Drawing.SystemColors.Window
    Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
    BAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance36
    Appearance37.BackColor = System.Drawing.SystemColors.Highlight
    Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
    BAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance37
    BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
    BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    Appearance38.BackColor = System.Drawing.SystemColors.Window
    BAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance38
    Appearance39.BorderColor = System.Drawing.Color.Silver
    Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
    BAANZ.DisplayLayout.Override.CellAppearance = Appearance39
    BAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
    BAANZ.DisplayLayout.Override.CellPadding = 0
    Appearance40.BackColor = System.Drawing.SystemColors.Control
    Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance40.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
    Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance40.BorderColor = System.Drawing.SystemColors.Window
    BAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance40
    Appearance41.TextHAlignAsString = "Left"
    BAANZ.DisplayLayout.Override.HeaderAppearance = Appearance41
    BAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
    BAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
    Appearance42.BackColor = System.Drawing.SystemColors.Window
    Appearance42.BorderColor = System.Drawing.Color.Silver
    BAANZ.DisplayLayout.Override.RowAppearance = Appearance42
    BAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Appearance43.BackColor = System.Drawing.SystemColors.ControlLight
    BAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance43
    BAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    BAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    BAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
    BAANZ.iBSHilfe_Einsprung = Nothing
    BAANZ.iBSMerkmal01 = Nothing
    BAANZ.iBSMerkmal02 = Nothing
    BAANZ.Location = New System.Drawing.Point(3, 53)
    BAANZ.Name = "BAANZ"
    BAANZ.Size = New System.Drawing.Size(481, 47)
    BAANZ.TabIndex = 274
    UltraToolTipInfo44.ToolTipText = "Daten der Bauakte"
    UltraToolTipInfo44.ToolTipTitle = "Bauakte"
    UTOOLTIP.SetUltraToolTip(BAANZ, UltraToolTipInfo44)
    B_BAUAKTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    B_BAUAKTE.Image = CType(resources.GetObject("B_BAUAKTE.Image"), System.Drawing.Image)
    B_BAUAKTE.Location = New System.Drawing.Point(430, 20)
    B_BAUAKTE.Name = "B_BAUAKTE"
    B_BAUAKTE.Size = New System.Drawing.Size(27, 25)
    B_BAUAKTE.TabIndex = 273
    UltraToolTipInfo45.ToolTipTextFormatted = "Aufrufen des Windows Explorers mit dem Bauaktenverzeichnis."
    UltraToolTipInfo45.ToolTipTitle = "Bauakte"
    UTOOLTIP.SetUltraToolTip(B_BAUAKTE, UltraToolTipInfo45)
    B_BAUAKTE.UseVisualStyleBackColor = True
    LB_BAUAKTE.iBSMerkmal01 = Nothing
    LB_BAUAKTE.iBSMerkmal02 = Nothing
    LB_BAUAKTE.Location = New System.Drawing.Point(7, 20)
    LB_BAUAKTE.Name = "LB_BAUAKTE"
    LB_BAUAKTE.Size = New System.Drawing.Size(86, 25)
    LB_BAUAKTE.TabIndex = 272
    LB_BAUAKTE.Text = "Verzeichnis"
    LB_BAUAKTE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    GB_ALG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    GB_ALG.Controls.Add(LB_BGW)
    GB_ALG.Controls.Add(B_ICS)
    GB_ALG.Controls.Add(LB_UST)
    GB_ALG.Controls.Add(DD_UST)
    GB_ALG.Controls.Add(UHRZEIT)
    GB_ALG.Controls.Add(CB_LOESCHSPERRE)
    GB_ALG.Controls.Add(DD_ART)
    GB_ALG.Controls.Add(LB_ART)
    GB_ALG.Controls.Add(B_12)
    GB_ALG.Controls.Add(IBSuGroupBox6)
    GB_ALG.Controls.Add(IBSuGroupBox5)
    GB_ALG.Controls.Add(IBSuGroupBox4)
    GB_ALG.Controls.Add(IBSuGroupBox2)
    GB_ALG.Controls.Add(IBSuGroupBox1)
    GB_ALG.Controls.Add(IBSuGroupBox3)
    GB_ALG.Controls.Add(B_GRINFO)
    GB_ALG.Controls.Add(B_GRUPPE)
    GB_ALG.Controls.Add(GRUPPE)
    GB_ALG.Controls.Add(LB_GRUPPE)
    GB_ALG.Controls.Add(BIETER)
    GB_ALG.Controls.Add(BAUHERR2)
    GB_ALG.Controls.Add(BAUHERR1)
    GB_ALG.Controls.Add(B_BRIEFBOGEN)
    GB_ALG.Controls.Add(LB_BRIEFBOGEN)
    GB_ALG.Controls.Add(BRIEFBOGEN)
    GB_ALG.Controls.Add(LB_Zusatztext_5)
    GB_ALG.Controls.Add(AD_TEXT5)
    GB_ALG.Controls.Add(LB_Zusatztext_4)
    GB_ALG.Controls.Add(AD_TEXT4)
    GB_ALG.Controls.Add(LB_Zusatztext_3)
    GB_ALG.Controls.Add(AD_TEXT3)
    GB_ALG.Controls.Add(LB_Zusatztext_2)
    GB_ALG.Controls.Add(AD_TEXT2)
    GB_ALG.Controls.Add(LB_Zusatztext_1)
    GB_ALG.Controls.Add(AD_TEXT1)
    GB_ALG.Controls.Add(OZ_MASKE)
    GB_ALG.Controls.Add(LB_OZ_MASKE)
    GB_ALG.Controls.Add(REFERENZ)
    GB_ALG.Controls.Add(LB_REFERENZ)
    GB_ALG.Controls.Add(SUBMISSION)
    GB_ALG.Controls.Add(LB_SUBMISSION)
    GB_ALG.Controls.Add(BAULEITER)
    GB_ALG.Controls.Add(LB_BAULEITER)
    GB_ALG.Controls.Add(KALKULATOR)
    GB_ALG.Controls.Add(LB_KALKULATOR)
    GB_ALG.Controls.Add(CB_KZ_IN)
    GB_ALG.Controls.Add(CB_KZ_RE)
    GB_ALG.Controls.Add(CB_KZ_LI)
    GB_ALG.Controls.Add(LB_Planung)
    GB_ALG.Controls.Add(LB_UPROVON)
    GB_ALG.Controls.Add(B_BIETER)
    GB_ALG.Controls.Add(UPROVON)
    GB_ALG.Controls.Add(B_BAUHERR2)
    GB_ALG.Controls.Add(DD_STATUS)
    GB_ALG.Controls.Add(LB_STATUS)
    GB_ALG.Controls.Add(KUERZEL)
    GB_ALG.Controls.Add(LB_KUERZEL)
    GB_ALG.Controls.Add(LB_DRUCK)
    GB_ALG.Controls.Add(KUBEZ3)
    GB_ALG.Controls.Add(LB_Bieter)
    GB_ALG.Controls.Add(KUBEZ2)
    GB_ALG.Controls.Add(H_BIETER)
    GB_ALG.Controls.Add(LB_KUBEZ3)
    GB_ALG.Controls.Add(PLANUNG)
    GB_ALG.Controls.Add(LB_KUBEZ2)
    GB_ALG.Controls.Add(B_BAUHERR1)
    GB_ALG.Controls.Add(KUBEZ1)
    GB_ALG.Controls.Add(BAUHERR)
    GB_ALG.Controls.Add(LB_KUBEZ1)
    GB_ALG.Controls.Add(LB_Bauherr)
    GB_ALG.iBSHilfe_Einsprung = Nothing
    GB_ALG.iBSMerkmal01 = Nothing
    GB_ALG.iBSMerkmal02 = Nothing
    GB_ALG.Location = New System.Drawing.Point(5, 0)
    GB_ALG.Name = "GB_ALG"
    GB_ALG.Size = New System.Drawing.Size(491, 633)
    GB_ALG.TabIndex = 288
    GB_ALG.Text = "Allgemein"
    Appearance44.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
    Appearance44.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance44.BorderColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Appearance44.BorderColor3DBase = System.Drawing.Color.Transparent
    LB_BGW.Appearance = Appearance44
    LB_BGW.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    LB_BGW.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.RaisedSoft
    LB_BGW.Location = New System.Drawing.Point(12, 22)
    LB_BGW.Name = "LB_BGW"
    LB_BGW.Size = New System.Drawing.Size(6, 6)
    LB_BGW.TabIndex = 448
    LB_BGW.Text = "♦"
    LB_BGW.Visible = False
    B_ICS.Image = Global.BAR.My.Resources.Resources.docs_16
    B_ICS.Location = New System.Drawing.Point(297, 443)
    B_ICS.Name = "B_ICS"
    B_ICS.Size = New System.Drawing.Size(38, 25)
    B_ICS.TabIndex = 849
    UltraToolTipInfo46.ToolTipTextFormatted = "Erzeugen eines Kalendereintrags (<span style=""text-decoration:underline;"">Termin.ics</span> Datei), der dann per <span style=""text-decoration:underline;"">Outlook</span> verschickt werden kann."
    UTOOLTIP.SetUltraToolTip(B_ICS, UltraToolTipInfo46)
    B_ICS.UseVisualStyleBackColor = True
    LB_UST.iBSMerkmal01 = Nothing
    LB_UST.iBSMerkmal02 = Nothing
    LB_UST.Location = New System.Drawing.Point(370, 393)
    LB_UST.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    LB_UST.Name = "LB_UST"
    LB_UST.Size = New System.Drawing.Size(117, 25)
    LB_UST.TabIndex = 848
    LB_UST.Text = "Umsatzsteuer"
    LB_UST.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    DD_UST.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    DD_UST.AutoSize = False
    Appearance45.BackColor = System.Drawing.SystemColors.Window
    Appearance45.BorderColor = System.Drawing.SystemColors.InactiveCaption
    DD_UST.DisplayLayout.Appearance = Appearance45
    DD_UST.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    DD_UST.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
    Appearance46.BackColor = System.Drawing.SystemColors.ActiveBorder
    Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance46.BorderColor = System.Drawing.SystemColors.Window
    DD_UST.DisplayLayout.GroupByBox.Appearance = Appearance46
    Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
    DD_UST.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance47
    DD_UST.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Appearance48.BackColor = System.Drawing.SystemColors.ControlLightLight
    Appearance48.BackColor2 = System.Drawing.SystemColors.Control
    Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
    DD_UST.DisplayLayout.GroupByBox.PromptAppearance = Appearance48
    DD_UST.DisplayLayout.MaxColScrollRegions = 1
    DD_UST.DisplayLayout.MaxRowScrollRegions = 1
    Appearance49.BackColor = System.Drawing.SystemColors.Window
    Appearance49.ForeColor = System.Drawing.SystemColors.ControlText
    DD_UST.DisplayLayout.Override.ActiveCellAppearance = Appearance49
    Appearance50.BackColor = System.Drawing.SystemColors.Highlight
    Appearance50.ForeColor = System.Drawing.SystemColors.HighlightText
    DD_UST.DisplayLayout.Override.ActiveRowAppearance = Appearance50
    DD_UST.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
    DD_UST.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    Appearance51.BackColor = System.Drawing.SystemColors.Window
    DD_UST.DisplayLayout.Override.CardAreaAppearance = Appearance51
    Appearance52.BorderColor = System.Drawing.Color.Silver
    Appearance52.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
    DD_UST.DisplayLayout.Override.CellAppearance = Appearance52
    DD_UST.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
    DD_UST.DisplayLayout.Override.CellPadding = 0
    Appearance53.BackColor = System.Drawing.SystemColors.Control
    Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance53.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
    Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance53.BorderColor = System.Drawing.SystemColors.Window
    DD_UST.DisplayLayout.Override.GroupByRowAppearance = Appearance53
    Appearance54.TextHAlignAsString = "Left"
    DD_UST.DisplayLayout.Override.HeaderAppearance = Appearance54
    DD_UST.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
    DD_UST.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
    Appearance55.BackColor = System.Drawing.SystemColors.Window
    Appearance55.BorderColor = System.Drawing.Color.Silver
    DD_UST.DisplayLayout.Override.RowAppearance = Appearance55
    DD_UST.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Appearance56.BackColor = System.Drawing.SystemColors.ControlLight
    DD_UST.DisplayLayout.Override.TemplateAddRowAppearance = Appearance56
    DD_UST.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    DD_UST.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    DD_UST.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
    DD_UST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DD_UST.iBSMerkmal01 = Nothing
    DD_UST.iBSMerkmal02 = Nothing
    DD_UST.Location = New System.Drawing.Point(370, 418)
    DD_UST.Name = "DD_UST"
    DD_UST.Size = New System.Drawing.Size(114, 25)
    DD_UST.TabIndex = 24
    UltraToolTipInfo47.ToolTipTextFormatted = "Umsatzsteuerschlüssel der Buchhaltung."
    UTOOLTIP.SetUltraToolTip(DD_UST, UltraToolTipInfo47)
    UHRZEIT.AutoFillTime = Infragistics.Win.UltraWinMaskedEdit.AutoFillTime.CurrentTime
    UHRZEIT.AutoSize = False
    UHRZEIT.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
    UHRZEIT.iBSAutoSelect = True
    UHRZEIT.iBSFNr = 0
    UHRZEIT.iBSMerkmal01 = Nothing
    UHRZEIT.iBSMerkmal02 = Nothing
    UHRZEIT.iBSPruefStatus = Nothing
    UHRZEIT.iBSSMOD_ok = False
    UHRZEIT.Location = New System.Drawing.Point(229, 443)
    UHRZEIT.Margin = New System.Windows.Forms.Padding(4)
    UHRZEIT.MaskInput = "{LOC}hh:mm"
    UHRZEIT.Name = "UHRZEIT"
    UHRZEIT.Size = New System.Drawing.Size(70, 25)
    UHRZEIT.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
    UHRZEIT.TabIndex = 23
    UltraToolTipInfo48.ToolTipTextFormatted = "Submissionsuhrzeit."
    UTOOLTIP.SetUltraToolTip(UHRZEIT, UltraToolTipInfo48)
    CB_LOESCHSPERRE.iBSMerkmal01 = Nothing
    CB_LOESCHSPERRE.iBSMerkmal02 = Nothing
    CB_LOESCHSPERRE.Location = New System.Drawing.Point(319, 118)
    CB_LOESCHSPERRE.Margin = New System.Windows.Forms.Padding(4)
    CB_LOESCHSPERRE.Name = "CB_LOESCHSPERRE"
    CB_LOESCHSPERRE.Size = New System.Drawing.Size(168, 25)
    CB_LOESCHSPERRE.TabIndex = 847
    CB_LOESCHSPERRE.Text = "Löschsperre"
    UltraToolTipInfo49.ToolTipText = "Aktiviert: Das Projekt ist für das Löschen gesperrt!"
    UltraToolTipInfo49.ToolTipTitle = "Löschsperre"
    UTOOLTIP.SetUltraToolTip(CB_LOESCHSPERRE, UltraToolTipInfo49)
    CB_LOESCHSPERRE.UseVisualStyleBackColor = True
    DD_ART.AutoSize = False
    Appearance57.BackColor = System.Drawing.SystemColors.Window
    Appearance57.BorderColor = System.Drawing.SystemColors.InactiveCaption
    DD_ART.DisplayLayout.Appearance = Appearance57
    DD_ART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    DD_ART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
    Appearance58.BackColor = System.Drawing.SystemColors.ActiveBorder
    Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance58.BorderColor = System.Drawing.SystemColors.Window
    DD_ART.DisplayLayout.GroupByBox.Appearance = Appearance58
    Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
    DD_ART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance59
    DD_ART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Appearance60.BackColor = System.Drawing.SystemColors.ControlLightLight
    Appearance60.BackColor2 = System.Drawing.SystemColors.Control
    Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
    DD_ART.DisplayLayout.GroupByBox.PromptAppearance = Appearance60
    DD_ART.DisplayLayout.MaxColScrollRegions = 1
    DD_ART.DisplayLayout.MaxRowScrollRegions = 1
    Appearance61.BackColor = System.Drawing.SystemColors.Window
    Appearance61.ForeColor = System.Drawing.SystemColors.ControlText
    DD_ART.DisplayLayout.Override.ActiveCellAppearance = Appearance61
    Appearance62.BackColor = System.Drawing.SystemColors.Highlight
    Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
    DD_ART.DisplayLayout.Override.ActiveRowAppearance = Appearance62
    DD_ART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
    DD_ART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    Appearance63.BackColor = System.Drawing.SystemColors.Window
    DD_ART.DisplayLayout.Override.CardAreaAppearance = Appearance63
    Appearance64.BorderColor = System.Drawing.Color.Silver
    Appearance64.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
    DD_ART.DisplayLayout.Override.CellAppearance = Appearance64
    DD_ART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
    DD_ART.DisplayLayout.Override.CellPadding = 0
    Appearance65.BackColor = System.Drawing.SystemColors.Control
    Appearance65.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance65.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
    Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance65.BorderColor = System.Drawing.SystemColors.Window
    DD_ART.DisplayLayout.Override.GroupByRowAppearance = Appearance65
    Appearance66.TextHAlignAsString = "Left"
    DD_ART.DisplayLayout.Override.HeaderAppearance = Appearance66
    DD_ART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
    DD_ART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
    Appearance67.BackColor = System.Drawing.SystemColors.Window
    Appearance67.BorderColor = System.Drawing.Color.Silver
    DD_ART.DisplayLayout.Override.RowAppearance = Appearance67
    DD_ART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Appearance68.BackColor = System.Drawing.SystemColors.ControlLight
    DD_ART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance68
    DD_ART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    DD_ART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    DD_ART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
    DD_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DD_ART.iBSMerkmal01 = Nothing
    DD_ART.iBSMerkmal02 = Nothing
    DD_ART.Location = New System.Drawing.Point(112, 518)
    DD_ART.Name = "DD_ART"
    DD_ART.Size = New System.Drawing.Size(252, 25)
    DD_ART.TabIndex = 27
    UltraToolTipInfo50.ToolTipTextFormatted = "Diese Angebotsart wird bei der <span style=""text-decoration:underline;"">Angebots" &
    "schreibung</span> vorgeschlagen."
    UTOOLTIP.SetUltraToolTip(DD_ART, UltraToolTipInfo50)
    LB_ART.iBSMerkmal01 = Nothing
    LB_ART.iBSMerkmal02 = Nothing
    LB_ART.Location = New System.Drawing.Point(9, 518)
    LB_ART.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    LB_ART.Name = "LB_ART"
    LB_ART.Size = New System.Drawing.Size(100, 25)
    LB_ART.TabIndex = 846
    LB_ART.Text = "Angebotsart"
    LB_ART.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    B_12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    B_12.Image = CType(resources.GetObject("B_12.Image"), System.Drawing.Image)
    B_12.Location = New System.Drawing.Point(458, 29)
    B_12.Name = "B_12"
    B_12.Size = New System.Drawing.Size(27, 25)
    B_12.TabIndex = 844
    UltraToolTipInfo51.ToolTipText = "Vertauschen Kurzbezeichnung 1 mit 2"
    UTOOLTIP.SetUltraToolTip(B_12, UltraToolTipInfo51)
    B_12.UseVisualStyleBackColor = True
    IBSuGroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
    IBSuGroupBox6.iBSMerkmal01 = Nothing
    IBSuGroupBox6.iBSMerkmal02 = Nothing
    IBSuGroupBox6.Location = New System.Drawing.Point(6, 692)
  End Sub

End Class
