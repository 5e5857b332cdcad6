Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Allgemeine Projektbeschreibung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wählen Sie die gewünschte Projektdatenart, die Positionsverwaltung oder den Import (" & _
        "GAEB/Excel) aus.", Infragistics.Win.ToolTipImage.[Default], "Projektdaten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe der Projektliste an Excel und/oder PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Download Ändrungsmitteilungn Allgemein", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSBAR", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Download BAR.AEN und iBS Controls. Entpacken nach: I:\IBS\KA\DOTNET!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Projekt wird zum aktuellen Projekt", Infragistics.Win.ToolTipImage.[Default], "Doppelklick", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.KUBEZ1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KUBEZ1.AutoSize = False
        Me.KUBEZ1.iBSAutoSelect = True
        Me.KUBEZ1.iBSFNr = 0
        Me.KUBEZ1.iBSMerkmal01 = Nothing
        Me.KUBEZ1.iBSMerkmal02 = Nothing
        Me.KUBEZ1.iBSPruefStatus = Nothing
        Me.KUBEZ1.iBSSMOD_ok = False
        Me.KUBEZ1.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.KUBEZ1.Location = New System.Drawing.Point(112, 29)
        Me.KUBEZ1.MaxLength = 50
        Me.KUBEZ1.Name = "KUBEZ1"
        Me.KUBEZ1.Size = New System.Drawing.Size(346, 25)
        Me.KUBEZ1.TabIndex = 1
        Me.KUBEZ1.WordWrap = False
        '
        'LB_KUBEZ1
        '
        Me.LB_KUBEZ1.iBSMerkmal01 = Nothing
        Me.LB_KUBEZ1.iBSMerkmal02 = Nothing
        Me.LB_KUBEZ1.Location = New System.Drawing.Point(7, 29)
        Me.LB_KUBEZ1.Name = "LB_KUBEZ1"
        Me.LB_KUBEZ1.Size = New System.Drawing.Size(105, 25)
        Me.LB_KUBEZ1.TabIndex = 293
        Me.LB_KUBEZ1.Text = "Bezeichnung 1"
        Me.LB_KUBEZ1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Bauherr
        '
        Me.LB_Bauherr.iBSMerkmal01 = Nothing
        Me.LB_Bauherr.iBSMerkmal02 = Nothing
        Me.LB_Bauherr.Location = New System.Drawing.Point(9, 206)
        Me.LB_Bauherr.Name = "LB_Bauherr"
        Me.LB_Bauherr.Size = New System.Drawing.Size(100, 25)
        Me.LB_Bauherr.TabIndex = 271
        Me.LB_Bauherr.Text = "Bauherr (AG)"
        Me.LB_Bauherr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_TEXT
        '
        Me.H_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.H_TEXT.AutoSize = False
        Me.H_TEXT.iBSAutoSelect = True
        Me.H_TEXT.iBSFNr = 0
        Me.H_TEXT.iBSMerkmal01 = Nothing
        Me.H_TEXT.iBSMerkmal02 = Nothing
        Me.H_TEXT.iBSPruefStatus = Nothing
        Me.H_TEXT.iBSSMOD_ok = False
        Me.H_TEXT.Location = New System.Drawing.Point(0, 25)
        Me.H_TEXT.Multiline = True
        Me.H_TEXT.Name = "H_TEXT"
        Me.H_TEXT.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.H_TEXT.Size = New System.Drawing.Size(300, 152)
        Me.H_TEXT.TabIndex = 35
        UltraToolTipInfo60.ToolTipText = "Allgemeine Projektbeschreibung"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TEXT, UltraToolTipInfo60)
        '
        'SAANZ
        '
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Appearance101.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SAANZ.DisplayLayout.Appearance = Appearance101
        Me.SAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance102.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance102.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance102.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance102.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.GroupByBox.Appearance = Appearance102
        Appearance103.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance103
        Me.SAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance104.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance104.BackColor2 = System.Drawing.SystemColors.Control
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance104.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance104
        Me.SAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Appearance105.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance105
        Appearance106.BackColor = System.Drawing.SystemColors.Highlight
        Appearance106.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance106
        Me.SAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance107.BackColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance107
        Appearance108.BorderColor = System.Drawing.Color.Silver
        Appearance108.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SAANZ.DisplayLayout.Override.CellAppearance = Appearance108
        Me.SAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.SAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance109.BackColor = System.Drawing.SystemColors.Control
        Appearance109.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance109.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance109.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance109
        Appearance110.TextHAlignAsString = "Left"
        Me.SAANZ.DisplayLayout.Override.HeaderAppearance = Appearance110
        Me.SAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Appearance111.BorderColor = System.Drawing.Color.Silver
        Me.SAANZ.DisplayLayout.Override.RowAppearance = Appearance111
        Me.SAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance112.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance112
        Me.SAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SAANZ.iBSHilfe_Einsprung = Nothing
        Me.SAANZ.iBSMerkmal01 = Nothing
        Me.SAANZ.iBSMerkmal02 = Nothing
        Me.SAANZ.Location = New System.Drawing.Point(0, 0)
        Me.SAANZ.Name = "SAANZ"
        Me.SAANZ.Size = New System.Drawing.Size(292, 184)
        Me.SAANZ.TabIndex = 293
        UltraToolTipInfo61.ToolTipText = "Wählen Sie die gewünschte Projektdatenart, die Positionsverwaltung oder den Impor" & _
            "t (GAEB/Excel) aus."
        UltraToolTipInfo61.ToolTipTitle = "Projektdaten"
        Me.UTOOLTIP.SetUltraToolTip(Me.SAANZ, UltraToolTipInfo61)
        '
        'cnm218
        '
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator182, Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.cnm_Fernwartung, Me.ToolStripSeparator181})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(153, 184)
        '
        'ToolStripSeparator182
        '
        Me.ToolStripSeparator182.Name = "ToolStripSeparator182"
        Me.ToolStripSeparator182.Size = New System.Drawing.Size(149, 6)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = CType(resources.GetObject("cnm218_Rechner.Image"), System.Drawing.Image)
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = CType(resources.GetObject("cnm_CUT.Image"), System.Drawing.Image)
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(152, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = CType(resources.GetObject("cnm_COPY.Image"), System.Drawing.Image)
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(152, 26)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = CType(resources.GetObject("cnm_PASTE.Image"), System.Drawing.Image)
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(152, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(149, 6)
        '
        'cnm_Fernwartung
        '
        Me.cnm_Fernwartung.Name = "cnm_Fernwartung"
        Me.cnm_Fernwartung.Size = New System.Drawing.Size(152, 26)
        Me.cnm_Fernwartung.Text = "Fernwartung"
        '
        'ToolStripSeparator181
        '
        Me.ToolStripSeparator181.Name = "ToolStripSeparator181"
        Me.ToolStripSeparator181.Size = New System.Drawing.Size(149, 6)
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(258, 2607)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(75, 23)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(908, 808)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(668, 808)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(120, 25)
        Me.F5.TabIndex = 110
        Me.F5.Text = "F5 (˄): Projekt -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(788, 808)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(120, 25)
        Me.F6.TabIndex = 111
        Me.F6.Text = "F6 (˅): Projekt +"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.F9)
        Me.Panel1.Controls.Add(Me.F11)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.F6)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.F3)
        Me.Panel1.Location = New System.Drawing.Point(3, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1374, 836)
        Me.Panel1.TabIndex = 283
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.BackColor = System.Drawing.SystemColors.Control
        Me.F11.Image = CType(resources.GetObject("F11.Image"), System.Drawing.Image)
        Me.F11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F11.Location = New System.Drawing.Point(1202, 808)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(160, 25)
        Me.F11.TabIndex = 296
        Me.F11.Text = "F11: Drucken"
        UltraToolTipInfo62.ToolTipText = "Übergabe der Projektliste an Excel und/oder PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo62)
        Me.F11.UseVisualStyleBackColor = True
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance113.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.UPB.FillAppearance = Appearance113
        Me.UPB.Location = New System.Drawing.Point(6, 808)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(53, 25)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(4, 4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HLI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALL)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_OZ)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1365, 800)
        Me.SPLITTER_VER.SplitterDistance = 525
        Me.SPLITTER_VER.TabIndex = 286
        Me.SPLITTER_VER.TabStop = False
        '
        'SPLITTER_HLI
        '
        Me.SPLITTER_HLI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HLI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HLI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HLI.Name = "SPLITTER_HLI"
        Me.SPLITTER_HLI.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HLI.Panel1
        '
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.BAR_ALL)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.IBSBAR_LL27_EXE)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.BAR_AEN)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.PRAUS_Panel)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.DRANZ_PANEL)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.STANZ)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.PRANZ)
        '
        'SPLITTER_HLI.Panel2
        '
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.PVANZ_alt)
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.LL_HOE)
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.SAANZ)
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.ADANZ)
        Me.SPLITTER_HLI.Size = New System.Drawing.Size(527, 795)
        Me.SPLITTER_HLI.SplitterDistance = 533
        Me.SPLITTER_HLI.TabIndex = 0
        Me.SPLITTER_HLI.TabStop = False
        '
        'BAR_ALL
        '
        Me.BAR_ALL.AutoSize = True
        Me.BAR_ALL.iBSMerkmal01 = Nothing
        Me.BAR_ALL.iBSMerkmal02 = Nothing
        Me.BAR_ALL.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.BAR_ALL.Location = New System.Drawing.Point(195, 493)
        Me.BAR_ALL.Name = "BAR_ALL"
        Me.BAR_ALL.Size = New System.Drawing.Size(200, 13)
        Me.BAR_ALL.TabIndex = 316
        Me.BAR_ALL.TabStop = True
        Me.BAR_ALL.Text = "http://www.software-vendor.example/INFO\BAR_ALL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        UltraToolTipInfo63.ToolTipText = "Download Ändrungsmitteilungn Allgemein"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAR_ALL, UltraToolTipInfo63)
        Me.BAR_ALL.Visible = False
        '
        'IBSBAR_LL27_EXE
        '
        Me.IBSBAR_LL27_EXE.AutoSize = True
        Me.IBSBAR_LL27_EXE.iBSMerkmal01 = Nothing
        Me.IBSBAR_LL27_EXE.iBSMerkmal02 = Nothing
        Me.IBSBAR_LL27_EXE.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.IBSBAR_LL27_EXE.Location = New System.Drawing.Point(195, 468)
        Me.IBSBAR_LL27_EXE.Name = "IBSBAR_LL27_EXE"
        Me.IBSBAR_LL27_EXE.Size = New System.Drawing.Size(212, 13)
        Me.IBSBAR_LL27_EXE.TabIndex = 314
        Me.IBSBAR_LL27_EXE.TabStop = True
        Me.IBSBAR_LL27_EXE.Text = "http://www.software-vendor.example/IBSBAR_LL27.exe"
        UltraToolTipInfo64.ToolTipText = "ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSB" & _
            "AR"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSBAR_LL27_EXE, UltraToolTipInfo64)
        Me.IBSBAR_LL27_EXE.Visible = False
        '
        'BAR_AEN
        '
        Me.BAR_AEN.AutoSize = True
        Me.BAR_AEN.iBSMerkmal01 = Nothing
        Me.BAR_AEN.iBSMerkmal02 = Nothing
        Me.BAR_AEN.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.BAR_AEN.Location = New System.Drawing.Point(20, 550)
        Me.BAR_AEN.Name = "BAR_AEN"
        Me.BAR_AEN.Size = New System.Drawing.Size(220, 13)
        Me.BAR_AEN.TabIndex = 313
        Me.BAR_AEN.TabStop = True
        Me.BAR_AEN.Text = "http://www.software-vendor.example/DOTNET_AEN.EXE"
        UltraToolTipInfo65.ToolTipText = "Download BAR.AEN und iBS Controls. Entpacken nach: I:\IBS\KA\DOTNET!"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAR_AEN, UltraToolTipInfo65)
        Me.BAR_AEN.Visible = False
        '
        'PRAUS_Panel
        '
        Me.PRAUS_Panel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PRAUS_Panel.Controls.Add(Me.PRAUS)
        Me.PRAUS_Panel.Location = New System.Drawing.Point(295, 50)
        Me.PRAUS_Panel.Name = "PRAUS_Panel"
        Me.PRAUS_Panel.Size = New System.Drawing.Size(204, 136)
        Me.PRAUS_Panel.TabIndex = 311
        Me.PRAUS_Panel.Visible = False
        '
        'PRAUS
        '
        Me.PRAUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRAUS.DisplayLayout.Appearance = Appearance114
        Me.PRAUS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRAUS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance115.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance115.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance115.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance115.BorderColor = System.Drawing.SystemColors.Window
        Me.PRAUS.DisplayLayout.GroupByBox.Appearance = Appearance115
        Appearance116.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRAUS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance116
        Me.PRAUS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance117.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance117.BackColor2 = System.Drawing.SystemColors.Control
        Appearance117.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance117.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRAUS.DisplayLayout.GroupByBox.PromptAppearance = Appearance117
        Me.PRAUS.DisplayLayout.MaxColScrollRegions = 1
        Me.PRAUS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRAUS.DisplayLayout.Override.ActiveCellAppearance = Appearance118
        Appearance119.BackColor = System.Drawing.SystemColors.Highlight
        Appearance119.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRAUS.DisplayLayout.Override.ActiveRowAppearance = Appearance119
        Me.PRAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Me.PRAUS.DisplayLayout.Override.CardAreaAppearance = Appearance120
        Appearance121.BorderColor = System.Drawing.Color.Silver
        Appearance121.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRAUS.DisplayLayout.Override.CellAppearance = Appearance121
        Me.PRAUS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRAUS.DisplayLayout.Override.CellPadding = 0
        Appearance122.BackColor = System.Drawing.SystemColors.Control
        Appearance122.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance122.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance122.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance122.BorderColor = System.Drawing.SystemColors.Window
        Me.PRAUS.DisplayLayout.Override.GroupByRowAppearance = Appearance122
        Appearance123.TextHAlignAsString = "Left"
        Me.PRAUS.DisplayLayout.Override.HeaderAppearance = Appearance123
        Me.PRAUS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRAUS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BorderColor = System.Drawing.Color.Silver
        Me.PRAUS.DisplayLayout.Override.RowAppearance = Appearance124
        Me.PRAUS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance125.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRAUS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance125
        Me.PRAUS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRAUS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRAUS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRAUS.iBSHilfe_Einsprung = Nothing
        Me.PRAUS.iBSMerkmal01 = Nothing
        Me.PRAUS.iBSMerkmal02 = Nothing
        Me.PRAUS.Location = New System.Drawing.Point(0, 0)
        Me.PRAUS.Name = "PRAUS"
        Me.PRAUS.Size = New System.Drawing.Size(204, 131)
        Me.PRAUS.TabIndex = 309
        Me.PRAUS.Visible = False
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(182, 268)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(317, 151)
        Me.DRANZ_PANEL.TabIndex = 310
        Me.DRANZ_PANEL.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Appearance126.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance126
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance127.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance127.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance127.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance127.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance127
        Appearance128.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance128
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance129.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance129.BackColor2 = System.Drawing.SystemColors.Control
        Appearance129.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance129.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance129
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Appearance130.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance130
        Appearance131.BackColor = System.Drawing.SystemColors.Highlight
        Appearance131.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance131
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance132
        Appearance133.BorderColor = System.Drawing.Color.Silver
        Appearance133.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance133
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance134.BackColor = System.Drawing.SystemColors.Control
        Appearance134.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance134.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance134.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance134.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance134
        Appearance135.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance135
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance136.BackColor = System.Drawing.SystemColors.Window
        Appearance136.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance136
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance137.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance137
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(317, 146)
        Me.DRANZ.TabIndex = 309
        Me.DRANZ.Visible = False
        '
        'STANZ
        '
        Appearance138.BackColor = System.Drawing.SystemColors.Window
        Appearance138.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.STANZ.DisplayLayout.Appearance = Appearance138
        Me.STANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.STANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance139.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance139.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance139.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance139.BorderColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.GroupByBox.Appearance = Appearance139
        Appearance140.ForeColor = System.Drawing.SystemColors.GrayText
        Me.STANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance140
        Me.STANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance141.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance141.BackColor2 = System.Drawing.SystemColors.Control
        Appearance141.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance141.ForeColor = System.Drawing.SystemColors.GrayText
        Me.STANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance141
        Me.STANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.STANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance142.BackColor = System.Drawing.SystemColors.Window
        Appearance142.ForeColor = System.Drawing.SystemColors.ControlText
        Me.STANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance142
        Appearance143.BackColor = System.Drawing.SystemColors.Highlight
        Appearance143.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.STANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance143
        Me.STANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.STANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance144.BackColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.Override.CardAreaAppearance = Appearance144
        Appearance145.BorderColor = System.Drawing.Color.Silver
        Appearance145.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.STANZ.DisplayLayout.Override.CellAppearance = Appearance145
        Me.STANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.STANZ.DisplayLayout.Override.CellPadding = 0
        Appearance146.BackColor = System.Drawing.SystemColors.Control
        Appearance146.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance146.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance146.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance146.BorderColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance146
        Appearance147.TextHAlignAsString = "Left"
        Me.STANZ.DisplayLayout.Override.HeaderAppearance = Appearance147
        Me.STANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.STANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance148.BackColor = System.Drawing.SystemColors.Window
        Appearance148.BorderColor = System.Drawing.Color.Silver
        Me.STANZ.DisplayLayout.Override.RowAppearance = Appearance148
        Me.STANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance149.BackColor = System.Drawing.SystemColors.ControlLight
        Me.STANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance149
        Me.STANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.STANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.STANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.STANZ.iBSHilfe_Einsprung = Nothing
        Me.STANZ.iBSMerkmal01 = Nothing
        Me.STANZ.iBSMerkmal02 = Nothing
        Me.STANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.STANZ.Location = New System.Drawing.Point(0, 0)
        Me.STANZ.Name = "STANZ"
        Me.STANZ.Size = New System.Drawing.Size(148, 457)
        Me.STANZ.TabIndex = 286
        UltraToolTipInfo66.ToolTipText = "Projekt wird zum aktuellen Projekt"
        UltraToolTipInfo66.ToolTipTitle = "Doppelklick"
        Me.UTOOLTIP.SetUltraToolTip(Me.STANZ, UltraToolTipInfo66)
        '
        'PRANZ
        '
        Appearance150.BackColor = System.Drawing.SystemColors.Window
        Appearance150.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance150
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance151.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance151.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance151.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance151.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance151
        Appearance152.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance152
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance153.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance153.BackColor2 = System.Drawing.SystemColors.Control
        Appearance153.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance153.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance153
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Appearance154.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance154
        Appearance155.BackColor = System.Drawing.SystemColors.Highlight
        Appearance155.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance155
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance156.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance156
        Appearance157.BorderColor = System.Drawing.Color.Silver
        Appearance157.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance157
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance158.BackColor = System.Drawing.SystemColors.Control
        Appearance158.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance158.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance158.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance158.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance158
        Appearance159.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance159
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance160.BackColor = System.Drawing.SystemColors.Window
        Appearance160.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance160
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance161.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance161
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    End Sub

End Class
