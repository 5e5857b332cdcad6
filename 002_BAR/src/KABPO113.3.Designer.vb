Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart3()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus diesen Positionen können Texte und Kalkulation übernommen werden", Infragistics.Win.ToolTipImage.Default, "Referenz", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Referenzprojekte zum Kopieren von Positionen", Infragistics.Win.ToolTipImage.Default, "Referenz", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Steuerung per Pfeiltasten im Positionsexplorer", Infragistics.Win.ToolTipImage.Default, "Rasternavigation", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen einer kompletten Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Drucken nach bestimmten Vorgaben", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier angezeigte Font wird für Kurztext und Notizen eingestellt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zugeordnetes Gewerk", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Wiedervorlageposition/Bieterposition", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: EFB Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die hier gekennzeichneten Positionen werden in den Zuschlagssummenspeicher übertragen [-->Angebotsschreibung]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Stufe/Position beginnt zwingend auf einer neuen Seite", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier kann eine ggf. abweichende Ordnungszahl für den Andruck in verschiedene Listen [Angebotsschreibung, Kalkulation...] eingegeben werden", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ROANZ.DisplayLayout.Override.CellPadding = 0
        Appearance7.BackColor = System.Drawing.SystemColors.Control
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance7
        Appearance9.TextHAlignAsString = "Left"
        Me.ROANZ.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.ROANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ROANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.ROANZ.DisplayLayout.Override.RowAppearance = Appearance18
        Me.ROANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ROANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.ROANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ROANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ROANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ROANZ.iBSHilfe_Einsprung = Nothing
        Me.ROANZ.iBSMerkmal01 = Nothing
        Me.ROANZ.iBSMerkmal02 = Nothing
        Me.ROANZ.Location = New System.Drawing.Point(0, 0)
        Me.ROANZ.Name = "ROANZ"
        Me.ROANZ.Size = New System.Drawing.Size(209, 103)
        Me.ROANZ.TabIndex = 287
        Me.tipFTaste.SetToolTip(Me.ROANZ, "Referenzpositionen zum Kopieren in die aktuelle Position")
        UltraToolTipInfo1.ToolTipText = "Aus diesen Positionen können Texte und Kalkulation übernommen werden"
        UltraToolTipInfo1.ToolTipTitle = "Referenz"
        Me.UTOOLTIP.SetUltraToolTip(Me.ROANZ, UltraToolTipInfo1)
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(10, 263)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(89, 25)
        Me.IBSLabel8.TabIndex = 311
        Me.IBSLabel8.Text = "Nachtrag Nr."
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel8, "Nummer des Nachtrages [1,2,3,...,999]")
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(10, 394)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(104, 25)
        Me.IBSLabel5.TabIndex = 839
        Me.IBSLabel5.Text = "Prozent [+/-]"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel5, "Prozentualer Zuschlag/Nachlass [=negativ] auf die Position bzw. auf die Stufe [An" &
        "gebots-Rechnungsschreibung]. Achtung: Bei einer Eingabe '>100' wird [bei Stufen]" &
        " die Eingabe als Betrag interpretiert!")
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(10, 450)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(69, 25)
        Me.IBSLabel7.TabIndex = 845
        Me.IBSLabel7.Text = "Druck OZ"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel7, "Voraussichtliche Ausschreibungs Menge")
        Me.VA_MENGE_Label.iBSMerkmal01 = Nothing
        Me.VA_MENGE_Label.iBSMerkmal02 = Nothing
        Me.VA_MENGE_Label.Location = New System.Drawing.Point(10, 422)
        Me.VA_MENGE_Label.Name = "VA_MENGE_Label"
        Me.VA_MENGE_Label.Size = New System.Drawing.Size(73, 25)
        Me.VA_MENGE_Label.TabIndex = 842
        Me.VA_MENGE_Label.Text = "VA Menge"
        Me.VA_MENGE_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GRUPPE_Label.iBSMerkmal01 = Nothing
        Me.GRUPPE_Label.iBSMerkmal02 = Nothing
        Me.GRUPPE_Label.Location = New System.Drawing.Point(10, 480)
        Me.GRUPPE_Label.Name = "GRUPPE_Label"
        Me.GRUPPE_Label.Size = New System.Drawing.Size(69, 25)
        Me.GRUPPE_Label.TabIndex = 847
        Me.GRUPPE_Label.Text = "Gruppe"
        Me.GRUPPE_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.REANZ.DisplayLayout.Appearance = Appearance3
        Me.REANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.REANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.REANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.REANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.REANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.REANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.REANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.REANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.REANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.REANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.REANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.REANZ.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.REANZ.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.REANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.REANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.REANZ.DisplayLayout.Override.RowAppearance = Appearance31
        Me.REANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.REANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.REANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.REANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.REANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.REANZ.iBSHilfe_Einsprung = Nothing
        Me.REANZ.iBSMerkmal01 = Nothing
        Me.REANZ.iBSMerkmal02 = Nothing
        Me.REANZ.Location = New System.Drawing.Point(0, 0)
        Me.REANZ.Name = "REANZ"
        Me.REANZ.Size = New System.Drawing.Size(209, 74)
        Me.REANZ.TabIndex = 288
        UltraToolTipInfo9.ToolTipText = "Referenzprojekte zum Kopieren von Positionen"
        UltraToolTipInfo9.ToolTipTitle = "Referenz"
        Me.UTOOLTIP.SetUltraToolTip(Me.REANZ, UltraToolTipInfo9)
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DataBindingMode = CType(3, Global.combit.Reporting.DataBindingMode)
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.GenericMaximumRecordCount = -1
        Me.LL_RTFTexte.LockNextChar = Global.Microsoft.VisualBasic.ChrW(8288)
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = Global.Microsoft.VisualBasic.ChrW(8203)
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Printerless = False
        Me.LL_RTFTexte.Unit = Global.combit.Reporting.LlUnits.SystemDefault
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        Me.UTOOLTIP.ContainingControl = Me
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(359, 878)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(150, 25)
        Me.F3.TabIndex = 113
        Me.F3.Text = "F3: Wie Vor"
        UltraToolTipInfo10.ToolTipTextFormatted = "Kopieren der Daten aus der zuletzt aktivierten Position."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo10)
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(209, 878)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(150, 25)
        Me.F2.TabIndex = 112
        Me.F2.Text = "F2: Navigieren Ein"
        UltraToolTipInfo13.ToolTipText = "Steuerung per Pfeiltasten im Positionsexplorer"
        UltraToolTipInfo13.ToolTipTitle = "Rasternavigation"
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo13)
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.Color.White
        Appearance15.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance15
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = CType(0, Long)
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(4, 7)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(1000, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo4.ToolTipTextFormatted = "Das aktuelle Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo4)
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.AutoSize = False
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = CType(0, Long)
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(1176, 7)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(35, 25)
        Me.ANZ_OZ.TabIndex = 280
        UltraToolTipInfo12.ToolTipTextFormatted = "Anzahl <span style=""text-decoration:underline;"">aller</span> Positionen des Proje" &
        "ktes [Ohne Stufen]."
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_OZ, UltraToolTipInfo12)
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(959, 878)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(100, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo8.ToolTipText = "Speichern."
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo8)
        Me.F8.UseVisualStyleBackColor = False
        Me.H_ST5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_ST5.AutoSize = False
        Me.H_ST5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST5.iBSAutoSelect = True
        Me.H_ST5.iBSFNr = CType(0, Long)
        Me.H_ST5.iBSMerkmal01 = Nothing
        Me.H_ST5.iBSMerkmal02 = Nothing
        Me.H_ST5.iBSPruefStatus = Nothing
        Me.H_ST5.iBSSMOD_ok = False
        Me.H_ST5.Location = New System.Drawing.Point(118, 10)
        Me.H_ST5.MaxLength = 3
        Me.H_ST5.Name = "H_ST5"
        Me.H_ST5.Size = New System.Drawing.Size(40, 25)
        Me.H_ST5.TabIndex = 0
        UltraToolTipInfo5.ToolTipTextFormatted = "Neuanzulegende Stufe <span style=""text-decoration:underline;"">5</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST5, UltraToolTipInfo5)
        Me.H_ST4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_ST4.AutoSize = False
        Me.H_ST4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST4.iBSAutoSelect = True
        Me.H_ST4.iBSFNr = CType(0, Long)
        Me.H_ST4.iBSMerkmal01 = Nothing
        Me.H_ST4.iBSMerkmal02 = Nothing
        Me.H_ST4.iBSPruefStatus = Nothing
        Me.H_ST4.iBSSMOD_ok = False
        Me.H_ST4.Location = New System.Drawing.Point(158, 10)
        Me.H_ST4.MaxLength = 3
        Me.H_ST4.Name = "H_ST4"
        Me.H_ST4.Size = New System.Drawing.Size(40, 25)
        Me.H_ST4.TabIndex = 1
        UltraToolTipInfo6.ToolTipTextFormatted = "Neuanzulegende Stufe <span style=""text-decoration:underline;"">4</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST4, UltraToolTipInfo6)
        Me.H_ST3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_ST3.AutoSize = False
        Me.H_ST3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST3.iBSAutoSelect = True
        Me.H_ST3.iBSFNr = CType(0, Long)
        Me.H_ST3.iBSMerkmal01 = Nothing
        Me.H_ST3.iBSMerkmal02 = Nothing
        Me.H_ST3.iBSPruefStatus = Nothing
        Me.H_ST3.iBSSMOD_ok = False
        Me.H_ST3.Location = New System.Drawing.Point(198, 10)
        Me.H_ST3.MaxLength = 3
        Me.H_ST3.Name = "H_ST3"
        Me.H_ST3.Size = New System.Drawing.Size(40, 25)
        Me.H_ST3.TabIndex = 2
        UltraToolTipInfo7.ToolTipTextFormatted = "Neuanzulegende Stufe <span style=""text-decoration:underline;"">3</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST3, UltraToolTipInfo7)
        Me.H_ST2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_ST2.AutoSize = False
        Me.H_ST2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST2.iBSAutoSelect = True
        Me.H_ST2.iBSFNr = CType(0, Long)
        Me.H_ST2.iBSMerkmal01 = Nothing
        Me.H_ST2.iBSMerkmal02 = Nothing
        Me.H_ST2.iBSPruefStatus = Nothing
        Me.H_ST2.iBSSMOD_ok = False
        Me.H_ST2.Location = New System.Drawing.Point(238, 10)
        Me.H_ST2.MaxLength = 3
        Me.H_ST2.Name = "H_ST2"
        Me.H_ST2.Size = New System.Drawing.Size(40, 25)
        Me.H_ST2.TabIndex = 3
        UltraToolTipInfo14.ToolTipTextFormatted = "Neuanzulegende Stufe <span style=""text-decoration:underline;"">2</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST2, UltraToolTipInfo14)
        Me.H_ST1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_ST1.AutoSize = False
        Me.H_ST1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST1.iBSAutoSelect = True
        Me.H_ST1.iBSFNr = CType(0, Long)
        Me.H_ST1.iBSMerkmal01 = Nothing
        Me.H_ST1.iBSMerkmal02 = Nothing
        Me.H_ST1.iBSPruefStatus = Nothing
        Me.H_ST1.iBSSMOD_ok = False
        Me.H_ST1.Location = New System.Drawing.Point(278, 10)
        Me.H_ST1.MaxLength = 3
        Me.H_ST1.Name = "H_ST1"
        Me.H_ST1.Size = New System.Drawing.Size(40, 25)
        Me.H_ST1.TabIndex = 4
        UltraToolTipInfo15.ToolTipTextFormatted = "Neuanzulegende Stufe <span style=""text-decoration:underline;"">1</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST1, UltraToolTipInfo15)
        Me.H_IND.AcceptsReturn = True
        Me.H_IND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_IND.AutoSize = False
        Me.H_IND.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_IND.iBSAutoSelect = True
        Me.H_IND.iBSFNr = CType(0, Long)
        Me.H_IND.iBSMerkmal01 = Nothing
        Me.H_IND.iBSMerkmal02 = Nothing
        Me.H_IND.iBSPruefStatus = Nothing
        Me.H_IND.iBSSMOD_ok = False
        Me.H_IND.Location = New System.Drawing.Point(446, 10)
        Me.H_IND.MaxLength = 3
        Me.H_IND.Name = "H_IND"
        Me.H_IND.Size = New System.Drawing.Size(40, 25)
        Me.H_IND.TabIndex = 6
        UltraToolTipInfo16.ToolTipTextFormatted = "Neuanlage Positionsindex: Nummer eingeben, wenn ein Index (A,B,...) vorhanden ist" &
        ", dann mit <span style=""text-decoration:underline;"">'Enter'</span> auslösen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_IND, UltraToolTipInfo16)
        Me.H_POS.AcceptsReturn = True
        Me.H_POS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.H_POS.AutoSize = False
        Me.H_POS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_POS.iBSAutoSelect = True
        Me.H_POS.iBSFNr = CType(0, Long)
        Me.H_POS.iBSMerkmal01 = Nothing
        Me.H_POS.iBSMerkmal02 = Nothing
        Me.H_POS.iBSPruefStatus = Nothing
        Me.H_POS.iBSSMOD_ok = False
        Me.H_POS.Location = New System.Drawing.Point(318, 10)
        Me.H_POS.MaxLength = 8
        Me.H_POS.Name = "H_POS"
        Me.H_POS.Size = New System.Drawing.Size(128, 25)
        Me.H_POS.TabIndex = 5
        UltraToolTipInfo17.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Neuanlage Position:</span> <br/>Nummer " &
        "eingeben, dann mit <span style=""text-decoration:underline;"">'Enter'</span> auslö" &
        "sen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_POS, UltraToolTipInfo17)
        Me.SCHRITT.Location = New System.Drawing.Point(520, 11)
        Me.SCHRITT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SCHRITT.Name = "SCHRITT"
        Me.SCHRITT.Size = New System.Drawing.Size(50, 20)
        Me.SCHRITT.TabIndex = 200
        UltraToolTipInfo24.ToolTipTextFormatted = "Um diese <span style=""text-decoration:underline;"">Zahl</span> (0,1,2,...) wird d" &
        "ie Positionsnummer nach dem Speichern automatisch erhöht."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITT, UltraToolTipInfo24)
        Me.B_VB.BackColor = System.Drawing.SystemColors.Control
        Me.B_VB.Location = New System.Drawing.Point(598, 10)
        Me.B_VB.Name = "B_VB"
        Me.B_VB.Size = New System.Drawing.Size(128, 25)
        Me.B_VB.TabIndex = 294
        Me.B_VB.Text = "Vorbemerkungen"
        UltraToolTipInfo25.ToolTipTextFormatted = "Eine eventuell vorhandene Vorbemerkung [Index=1...] wird angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VB, UltraToolTipInfo25)
        Me.B_VB.UseVisualStyleBackColor = False
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F12.Location = New System.Drawing.Point(1159, 878)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(100, 25)
        Me.F12.TabIndex = 112
        Me.F12.Text = "F12:Löschen"
        UltraToolTipInfo11.ToolTipText = "Löschen einer kompletten Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo11)
        Me.F12.UseVisualStyleBackColor = False
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.BackColor = System.Drawing.SystemColors.Control
        Me.F11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F11.Location = New System.Drawing.Point(1059, 878)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(100, 25)
        Me.F11.TabIndex = 111
        Me.F11.Text = "F11:Drucken"
        UltraToolTipInfo2.ToolTipText = "Drucken nach bestimmten Vorgaben"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo2)
        Me.F11.UseVisualStyleBackColor = False
        Me.B_FONT.Location = New System.Drawing.Point(190, 263)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(68, 25)
        Me.B_FONT.TabIndex = 310
        Me.B_FONT.TabStop = False
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo3.ToolTipText = "Der hier angezeigte Font wird für Kurztext und Notizen eingestellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo3)
        Me.DD_GW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GW.DisplayLayout.Appearance = Appearance11
        Me.DD_GW.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GW.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.GroupByBox.Appearance = Appearance12
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance13
        Me.DD_GW.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.DD_GW.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GW.DisplayLayout.MaxRowScrollRegions = 1
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GW.DisplayLayout.Override.ActiveCellAppearance = Appearance10
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GW.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DD_GW.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GW.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GW.DisplayLayout.Override.CellAppearance = Appearance23
        Me.DD_GW.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GW.DisplayLayout.Override.CellPadding = 0
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.GroupByRowAppearance = Appearance1
        Appearance2.TextHAlignAsString = "Left"
        Me.DD_GW.DisplayLayout.Override.HeaderAppearance = Appearance2
        Me.DD_GW.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GW.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Me.DD_GW.DisplayLayout.Override.RowAppearance = Appearance33
        Me.DD_GW.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GW.DisplayLayout.Override.TemplateAddRowAppearance = Appearance34
        Me.DD_GW.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GW.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GW.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GW.iBSMerkmal01 = Nothing
        Me.DD_GW.iBSMerkmal02 = Nothing
        Me.DD_GW.Location = New System.Drawing.Point(348, 263)
        Me.DD_GW.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GW.Name = "DD_GW"
        Me.DD_GW.Size = New System.Drawing.Size(140, 22)
        Me.DD_GW.TabIndex = 15
        UltraToolTipInfo18.ToolTipText = "Zugeordnetes Gewerk"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GW, UltraToolTipInfo18)
        Me.CB_BIE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BIE.iBSMerkmal01 = Nothing
        Me.CB_BIE.iBSMerkmal02 = Nothing
        Me.CB_BIE.Location = New System.Drawing.Point(357, 300)
        Me.CB_BIE.Name = "CB_BIE"
        Me.CB_BIE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BIE.Size = New System.Drawing.Size(130, 30)
        Me.CB_BIE.TabIndex = 23
        Me.CB_BIE.Text = "Wiedervorlage"
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Wiedervorlageposition/Bieterposition"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BIE, UltraToolTipInfo19)
        Me.CB_BIE.UseVisualStyleBackColor = True
        Me.CB_EFB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EFB.iBSMerkmal01 = Nothing
        Me.CB_EFB.iBSMerkmal02 = Nothing
        Me.CB_EFB.Location = New System.Drawing.Point(357, 330)
        Me.CB_EFB.Name = "CB_EFB"
        Me.CB_EFB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EFB.Size = New System.Drawing.Size(130, 30)
        Me.CB_EFB.TabIndex = 24
        Me.CB_EFB.Text = "EFB Position"
        UltraToolTipInfo20.ToolTipText = "Aktiviert: EFB Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EFB, UltraToolTipInfo20)
        Me.CB_EFB.UseVisualStyleBackColor = True
        Me.KZ_ZUSCHLAG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KZ_ZUSCHLAG.iBSMerkmal01 = Nothing
        Me.KZ_ZUSCHLAG.iBSMerkmal02 = Nothing
        Me.KZ_ZUSCHLAG.Location = New System.Drawing.Point(357, 358)
        Me.KZ_ZUSCHLAG.Name = "KZ_ZUSCHLAG"
        Me.KZ_ZUSCHLAG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.KZ_ZUSCHLAG.Size = New System.Drawing.Size(130, 30)
        Me.KZ_ZUSCHLAG.TabIndex = 25
        Me.KZ_ZUSCHLAG.Text = "In Zuschlag"
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Die hier gekennzeichneten Positionen werden in den Zuschlagssummenspe" &
        "icher übertragen [-->Angebotsschreibung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.KZ_ZUSCHLAG, UltraToolTipInfo21)
        Me.KZ_ZUSCHLAG.UseVisualStyleBackColor = True
        Me.NEUE_SEITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NEUE_SEITE.iBSMerkmal01 = Nothing
        Me.NEUE_SEITE.iBSMerkmal02 = Nothing
        Me.NEUE_SEITE.Location = New System.Drawing.Point(357, 390)
        Me.NEUE_SEITE.Name = "NEUE_SEITE"
        Me.NEUE_SEITE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NEUE_SEITE.Size = New System.Drawing.Size(130, 30)
        Me.NEUE_SEITE.TabIndex = 26
        Me.NEUE_SEITE.Text = "Neue Seite"
        UltraToolTipInfo22.ToolTipText = "Diese Stufe/Position beginnt zwingend auf einer neuen Seite"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEUE_SEITE, UltraToolTipInfo22)
        Me.NEUE_SEITE.UseVisualStyleBackColor = True
        Me.DRUCK_OZ.AutoSize = False
        Me.DRUCK_OZ.iBSAutoSelect = False
        Me.DRUCK_OZ.iBSFNr = CType(0, Long)
        Me.DRUCK_OZ.iBSMerkmal01 = Nothing
        Me.DRUCK_OZ.iBSMerkmal02 = Nothing
        Me.DRUCK_OZ.iBSPruefStatus = Nothing
        Me.DRUCK_OZ.iBSSMOD_ok = False
        Me.DRUCK_OZ.Location = New System.Drawing.Point(120, 451)
        Me.DRUCK_OZ.MaxLength = 32
        Me.DRUCK_OZ.Name = "DRUCK_OZ"
        Me.DRUCK_OZ.Size = New System.Drawing.Size(120, 25)
        Me.DRUCK_OZ.TabIndex = 20
        UltraToolTipInfo23.ToolTipText = "Hier kann eine ggf. abweichende Ordnungszahl für den Andruck in verschiedene Lis" &
        "ten [Angebotsschreibung, Kalkulation...] eingegeben werden"
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUCK_OZ, UltraToolTipInfo23)
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance25.ForeColor = System.Drawing.Color.Blue
        Me.DD_GR.Appearance = Appearance25
        Me.DD_GR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GR.DisplayLayout.Appearance = Appearance28
        Me.DD_GR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.DD_GR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    End Sub

End Class
