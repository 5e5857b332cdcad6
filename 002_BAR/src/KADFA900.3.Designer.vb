Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es werden nur Projekte mit diesem Projektstatus angezeigt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es werden nur Projekte mit diesem Projektstatus angezeigt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einstellungen für Benutzer eMail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo112 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der angezeigte Benutzer hat Administrationsrechte.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo104 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Benutzer aus dem aktuell angezeigten Benutzer mit allen Vorgaben kopieren [oder einzugebenden Benutzer komplett löschen!].", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einstellungen für Benutzer eMail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo111 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Bieterlisten wird beim Starten der BAR nach Wiedervorlagen des heutigen Tages gesucht und diese angezeigt.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zeit in Millisekunden bis der Tooltip aufgerufen wird [Standardwert=500]", Infragistics.Win.ToolTipImage.Default, "Tooltip", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Grids können über die Filter eigene Eigenschaften definiert werden.", Infragistics.Win.ToolTipImage.Default, "Grid", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo113 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Benutzer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo115 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Katalog", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier können Varianten z.B. '002' [=Adressverwaltung] eingegeben werden, die dieser Benutzer 'nicht' aufrufen darf.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KADFA900))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Benutzer aus Vorgabebenutzer anlegen.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Punktanzahl der Controls [Standard = 8]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo110 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Text wird 'Fett' gedruckt..", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Farbe des Fortschrittsbalkens wird aus der Windows Systemsteuerung übernommen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Programmaufrufaktivitätenanzeige wird aktiviert.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Beim Ende der Bauauftragsrechnung werden alle temporären Dateien gelöscht.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen des gewählten Benutzers!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo105 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Katalog", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo109 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance27.BackColor2 = System.Drawing.SystemColors.Control
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA4.DisplayLayout.GroupByBox.PromptAppearance = Appearance27
        Me.DD_STA4.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STA4.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STA4.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STA4.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.DD_STA4.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STA4.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STA4.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STA4.DisplayLayout.Override.CellAppearance = Appearance16
        Me.DD_STA4.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_STA4.DisplayLayout.Override.CellPadding = 0
        Appearance56.BackColor = System.Drawing.SystemColors.Control
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA4.DisplayLayout.Override.GroupByRowAppearance = Appearance56
        Appearance29.TextHAlignAsString = "Left"
        Me.DD_STA4.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.DD_STA4.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STA4.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.DD_STA4.DisplayLayout.Override.RowAppearance = Appearance13
        Me.DD_STA4.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STA4.DisplayLayout.Override.TemplateAddRowAppearance = Appearance34
        Me.DD_STA4.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_STA4.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STA4.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STA4.iBSMerkmal01 = Nothing
        Me.DD_STA4.iBSMerkmal02 = Nothing
        Me.DD_STA4.Location = New System.Drawing.Point(626, 77)
        Me.DD_STA4.Name = "DD_STA4"
        Me.DD_STA4.Size = New System.Drawing.Size(10, 25)
        Me.DD_STA4.TabIndex = 314
        Me.DD_STA4.TabStop = False
        UltraToolTipInfo69.ToolTipText = "Es werden nur Projekte mit diesem Projektstatus angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STA4, UltraToolTipInfo69)
        Me.DD_STA4.Visible = False
        '
        'DD_STA5
        '
        Me.DD_STA5.AutoSize = False
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STA5.DisplayLayout.Appearance = Appearance41
        Me.DD_STA5.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STA5.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA5.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA5.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.DD_STA5.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA5.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.DD_STA5.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STA5.DisplayLayout.MaxRowScrollRegions = 1
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STA5.DisplayLayout.Override.ActiveCellAppearance = Appearance36
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STA5.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.DD_STA5.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STA5.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STA5.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STA5.DisplayLayout.Override.CellAppearance = Appearance20
        Me.DD_STA5.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_STA5.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop50
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA5.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance39.TextHAlignAsString = "Left"
        Me.DD_STA5.DisplayLayout.Override.HeaderAppearance = Appearance39
        Me.DD_STA5.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STA5.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.DD_STA5.DisplayLayout.Override.RowAppearance = Appearance23
        Me.DD_STA5.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STA5.DisplayLayout.Override.TemplateAddRowAppearance = Appearance10
        Me.DD_STA5.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_STA5.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STA5.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STA5.iBSMerkmal01 = Nothing
        Me.DD_STA5.iBSMerkmal02 = Nothing
        Me.DD_STA5.Location = New System.Drawing.Point(644, 77)
        Me.DD_STA5.Name = "DD_STA5"
        Me.DD_STA5.Size = New System.Drawing.Size(10, 25)
        Me.DD_STA5.TabIndex = 316
        Me.DD_STA5.TabStop = False
        UltraToolTipInfo70.ToolTipText = "Es werden nur Projekte mit diesem Projektstatus angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STA5, UltraToolTipInfo70)
        Me.DD_STA5.Visible = False
        '
        'B_EMAIL
        '
        Me.B_EMAIL.Location = New System.Drawing.Point(1063, 18)
        Me.B_EMAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EMAIL.Name = "B_EMAIL"
        Me.B_EMAIL.Size = New System.Drawing.Size(183, 25)
        Me.B_EMAIL.TabIndex = 50
        Me.B_EMAIL.TabStop = False
        Me.B_EMAIL.Text = "eMail Einstellung"
        UltraToolTipInfo1.ToolTipText = "Einstellungen für Benutzer eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EMAIL, UltraToolTipInfo1)
        Me.B_EMAIL.UseVisualStyleBackColor = True
        '
        'CB_ADMIN
        '
        Me.CB_ADMIN.iBSMerkmal01 = Nothing
        Me.CB_ADMIN.iBSMerkmal02 = Nothing
        Me.CB_ADMIN.Location = New System.Drawing.Point(380, 18)
        Me.CB_ADMIN.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ADMIN.Name = "CB_ADMIN"
        Me.CB_ADMIN.Size = New System.Drawing.Size(138, 25)
        Me.CB_ADMIN.TabIndex = 30
        Me.CB_ADMIN.TabStop = False
        Me.CB_ADMIN.Text = "Administrator"
        UltraToolTipInfo112.ToolTipText = "Aktiviert: Der angezeigte Benutzer hat Administrationsrechte."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ADMIN, UltraToolTipInfo112)
        Me.CB_ADMIN.UseVisualStyleBackColor = True
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(456, 788)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(269, 25)
        Me.F3.TabIndex = 102
        Me.F3.Text = "F3: Neuer Benutzer"
        UltraToolTipInfo104.ToolTipText = "Neuen Benutzer aus dem aktuell angezeigten Benutzer mit allen Vorgaben kopieren [" &
    "oder einzugebenden Benutzer komplett löschen!]."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo104)
        '
        'IBSButton1
        '
        Me.IBSButton1.Location = New System.Drawing.Point(1063, 16)
        Me.IBSButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSButton1.Name = "IBSButton1"
        Me.IBSButton1.Size = New System.Drawing.Size(183, 25)
        Me.IBSButton1.TabIndex = 50
        Me.IBSButton1.Text = "eMail Einstellung"
        UltraToolTipInfo4.ToolTipText = "Einstellungen für Benutzer eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSButton1, UltraToolTipInfo4)
        Me.IBSButton1.UseVisualStyleBackColor = True
        '
        'CB_WV
        '
        Me.CB_WV.iBSMerkmal01 = Nothing
        Me.CB_WV.iBSMerkmal02 = Nothing
        Me.CB_WV.Location = New System.Drawing.Point(20, 152)
        Me.CB_WV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_WV.Name = "CB_WV"
        Me.CB_WV.Size = New System.Drawing.Size(176, 25)
        Me.CB_WV.TabIndex = 16
        Me.CB_WV.Text = "Wiedervorlagen aktiv"
        UltraToolTipInfo111.ToolTipText = "Aktiviert: In den Bieterlisten wird beim Starten der BAR nach Wiedervorlagen des " &
    "heutigen Tages gesucht und diese angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WV, UltraToolTipInfo111)
        Me.CB_WV.UseVisualStyleBackColor = True
        '
        'TT_DELAY
        '
        Me.TT_DELAY.Location = New System.Drawing.Point(272, 55)
        Me.TT_DELAY.Margin = New System.Windows.Forms.Padding(4)
        Me.TT_DELAY.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.TT_DELAY.Name = "TT_DELAY"
        Me.TT_DELAY.Size = New System.Drawing.Size(53, 20)
        Me.TT_DELAY.TabIndex = 12
        UltraToolTipInfo60.ToolTipText = "Zeit in Millisekunden bis der Tooltip aufgerufen wird [Standardwert=500]"
        UltraToolTipInfo60.ToolTipTitle = "Tooltip"
        Me.UTOOLTIP.SetUltraToolTip(Me.TT_DELAY, UltraToolTipInfo60)
        Me.TT_DELAY.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CB_SUZEI
        '
        Me.CB_SUZEI.iBSMerkmal01 = Nothing
        Me.CB_SUZEI.iBSMerkmal02 = Nothing
        Me.CB_SUZEI.Location = New System.Drawing.Point(20, 177)
        Me.CB_SUZEI.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SUZEI.Name = "CB_SUZEI"
        Me.CB_SUZEI.Size = New System.Drawing.Size(267, 25)
        Me.CB_SUZEI.TabIndex = 17
        Me.CB_SUZEI.Text = "Eigene Suchzeile in den Grids"
        UltraToolTipInfo3.ToolTipText = "Aktiviert: In den Grids können über die Filter eigene Eigenschaften definiert wer" &
    "den."
        UltraToolTipInfo3.ToolTipTitle = "Grid"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SUZEI, UltraToolTipInfo3)
        Me.CB_SUZEI.UseVisualStyleBackColor = True
        '
        'USER_NEU
        '
        Me.USER_NEU.AutoSize = False
        Me.USER_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.USER_NEU.iBSAutoSelect = False
        Me.USER_NEU.iBSFNr = 0
        Me.USER_NEU.iBSMerkmal01 = Nothing
        Me.USER_NEU.iBSMerkmal02 = Nothing
        Me.USER_NEU.iBSPruefStatus = Nothing
        Me.USER_NEU.iBSSMOD_ok = False
        Me.USER_NEU.Location = New System.Drawing.Point(607, 18)
        Me.USER_NEU.MaxLength = 14
        Me.USER_NEU.Name = "USER_NEU"
        Me.USER_NEU.Size = New System.Drawing.Size(120, 25)
        Me.USER_NEU.TabIndex = 300
        UltraToolTipInfo113.ToolTipText = "Neuer Benutzer"
        Me.UTOOLTIP.SetUltraToolTip(Me.USER_NEU, UltraToolTipInfo113)
        Me.USER_NEU.WordWrap = False
        '
        'DD_KAT
        '
        Me.DD_KAT.FormattingEnabled = True
        Me.DD_KAT.Location = New System.Drawing.Point(20, 282)
        Me.DD_KAT.MaxLength = 255
        Me.DD_KAT.Name = "DD_KAT"
        Me.DD_KAT.Size = New System.Drawing.Size(163, 21)
        Me.DD_KAT.TabIndex = 25
        UltraToolTipInfo115.ToolTipTextFormatted = "Hauptkatalog (Mit allen Zugriffsrechten) mit den Unterkatalogen für Material, Ger" &
    "äte, Lohngruppen und Stammteilleistungen."
        UltraToolTipInfo115.ToolTipTitle = "Katalog"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KAT, UltraToolTipInfo115)
        '
        'PR_GRUPPE
        '
        Me.PR_GRUPPE.AutoSize = False
        Me.PR_GRUPPE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_GRUPPE.iBSAutoSelect = False
        Me.PR_GRUPPE.iBSFNr = 0
        Me.PR_GRUPPE.iBSMerkmal01 = Nothing
        Me.PR_GRUPPE.iBSMerkmal02 = Nothing
        Me.PR_GRUPPE.iBSPruefStatus = Nothing
        Me.PR_GRUPPE.iBSSMOD_ok = False
        Me.PR_GRUPPE.Location = New System.Drawing.Point(120, 28)
        Me.PR_GRUPPE.MaxLength = 20
        Me.PR_GRUPPE.Name = "PR_GRUPPE"
        Me.PR_GRUPPE.Size = New System.Drawing.Size(240, 25)
        Me.PR_GRUPPE.TabIndex = 31
        UltraToolTipInfo6.ToolTipTextFormatted = "Es werden nur diejenigen Projekte angezeigt, die mit dieser hier definierten Grup" &
    "pe übereinstimmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_GRUPPE, UltraToolTipInfo6)
        Me.PR_GRUPPE.WordWrap = False
        '
        'GB_AUS
        '
        Me.GB_AUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_AUS.Controls.Add(Me.DD_V20)
        Me.GB_AUS.Controls.Add(Me.DD_V19)
        Me.GB_AUS.Controls.Add(Me.DD_V18)
        Me.GB_AUS.Controls.Add(Me.DD_V15)
        Me.GB_AUS.Controls.Add(Me.DD_V14)
        Me.GB_AUS.Controls.Add(Me.DD_V17)
        Me.GB_AUS.Controls.Add(Me.DD_V13)
        Me.GB_AUS.Controls.Add(Me.DD_V10)
        Me.GB_AUS.Controls.Add(Me.DD_V16)
        Me.GB_AUS.Controls.Add(Me.DD_V09)
        Me.GB_AUS.Controls.Add(Me.DD_V12)
        Me.GB_AUS.Controls.Add(Me.DD_V08)
        Me.GB_AUS.Controls.Add(Me.DD_V07)
        Me.GB_AUS.Controls.Add(Me.DD_V05)
        Me.GB_AUS.Controls.Add(Me.DD_V04)
        Me.GB_AUS.Controls.Add(Me.DD_V11)
        Me.GB_AUS.Controls.Add(Me.DD_V03)
        Me.GB_AUS.Controls.Add(Me.DD_V02)
        Me.GB_AUS.Controls.Add(Me.DD_V01)
        Me.GB_AUS.Controls.Add(Me.DD_V06)
        Me.GB_AUS.Location = New System.Drawing.Point(371, 222)
        Me.GB_AUS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_AUS.Name = "GB_AUS"
        Me.GB_AUS.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_AUS.Size = New System.Drawing.Size(880, 158)
        Me.GB_AUS.TabIndex = 320
        Me.GB_AUS.TabStop = False
        Me.GB_AUS.Text = "Nicht erlaubte Programmvarianten oder Funktionen...:"
        UltraToolTipInfo7.ToolTipText = "Hier können Varianten z.B. '002' [=Adressverwaltung] eingegeben werden, die dies" &
    "er Benutzer 'nicht' aufrufen darf."
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_AUS, UltraToolTipInfo7)
        '
        'DD_V20
        '
        Me.DD_V20.FormattingEnabled = True
        Me.DD_V20.Location = New System.Drawing.Point(652, 126)
        Me.DD_V20.Name = "DD_V20"
        Me.DD_V20.Size = New System.Drawing.Size(215, 21)
        Me.DD_V20.TabIndex = 70
        '
        'DD_V19
        '
        Me.DD_V19.FormattingEnabled = True
        Me.DD_V19.Location = New System.Drawing.Point(437, 126)
        Me.DD_V19.Name = "DD_V19"
        Me.DD_V19.Size = New System.Drawing.Size(215, 21)
        Me.DD_V19.TabIndex = 69
        '
        'DD_V18
        '
        Me.DD_V18.FormattingEnabled = True
        Me.DD_V18.Location = New System.Drawing.Point(222, 126)
        Me.DD_V18.Name = "DD_V18"
        Me.DD_V18.Size = New System.Drawing.Size(215, 21)
        Me.DD_V18.TabIndex = 68
        '
        'DD_V15
        '
        Me.DD_V15.FormattingEnabled = True
        Me.DD_V15.Location = New System.Drawing.Point(437, 100)
        Me.DD_V15.Name = "DD_V15"
        Me.DD_V15.Size = New System.Drawing.Size(215, 21)
        Me.DD_V15.TabIndex = 65
        '
        'DD_V14
        '
        Me.DD_V14.FormattingEnabled = True
        Me.DD_V14.Location = New System.Drawing.Point(222, 100)
        Me.DD_V14.Name = "DD_V14"
        Me.DD_V14.Size = New System.Drawing.Size(215, 21)
        Me.DD_V14.TabIndex = 64
        '
        'DD_V17
        '
        Me.DD_V17.FormattingEnabled = True
        Me.DD_V17.Location = New System.Drawing.Point(7, 126)
        Me.DD_V17.Name = "DD_V17"
        Me.DD_V17.Size = New System.Drawing.Size(215, 21)
        Me.DD_V17.TabIndex = 67
        '
        'DD_V13
        '
        Me.DD_V13.FormattingEnabled = True
        Me.DD_V13.Location = New System.Drawing.Point(7, 100)
        Me.DD_V13.Name = "DD_V13"
        Me.DD_V13.Size = New System.Drawing.Size(215, 21)
        Me.DD_V13.TabIndex = 63
        '
        'DD_V10
        '
        Me.DD_V10.FormattingEnabled = True
        Me.DD_V10.Location = New System.Drawing.Point(222, 74)
        Me.DD_V10.Name = "DD_V10"
        Me.DD_V10.Size = New System.Drawing.Size(215, 21)
        Me.DD_V10.TabIndex = 60
        '
        'DD_V16
        '
        Me.DD_V16.FormattingEnabled = True
        Me.DD_V16.Location = New System.Drawing.Point(652, 100)
        Me.DD_V16.Name = "DD_V16"
        Me.DD_V16.Size = New System.Drawing.Size(215, 21)
        Me.DD_V16.TabIndex = 66
        '
        'DD_V09
        '
        Me.DD_V09.FormattingEnabled = True
        Me.DD_V09.Location = New System.Drawing.Point(7, 74)
        Me.DD_V09.Name = "DD_V09"
        Me.DD_V09.Size = New System.Drawing.Size(215, 21)
        Me.DD_V09.TabIndex = 59
        '
        'DD_V12
        '
        Me.DD_V12.FormattingEnabled = True
        Me.DD_V12.Location = New System.Drawing.Point(652, 74)
        Me.DD_V12.Name = "DD_V12"
        Me.DD_V12.Size = New System.Drawing.Size(215, 21)
        Me.DD_V12.TabIndex = 62
        '
        'DD_V08
        '
        Me.DD_V08.FormattingEnabled = True
        Me.DD_V08.Location = New System.Drawing.Point(652, 48)
        Me.DD_V08.Name = "DD_V08"
        Me.DD_V08.Size = New System.Drawing.Size(215, 21)
        Me.DD_V08.TabIndex = 58
        '
        'DD_V07
        '
        Me.DD_V07.FormattingEnabled = True
        Me.DD_V07.Location = New System.Drawing.Point(437, 48)
        Me.DD_V07.Name = "DD_V07"
        Me.DD_V07.Size = New System.Drawing.Size(215, 21)
        Me.DD_V07.TabIndex = 57
        '
        'DD_V05
        '
        Me.DD_V05.FormattingEnabled = True
        Me.DD_V05.Location = New System.Drawing.Point(7, 48)
        Me.DD_V05.Name = "DD_V05"
        Me.DD_V05.Size = New System.Drawing.Size(215, 21)
        Me.DD_V05.TabIndex = 55
        '
        'DD_V04
        '
        Me.DD_V04.FormattingEnabled = True
        Me.DD_V04.Location = New System.Drawing.Point(652, 22)
        Me.DD_V04.Name = "DD_V04"
        Me.DD_V04.Size = New System.Drawing.Size(215, 21)
        Me.DD_V04.TabIndex = 54
        '
        'DD_V11
        '
        Me.DD_V11.FormattingEnabled = True
        Me.DD_V11.Location = New System.Drawing.Point(437, 74)
        Me.DD_V11.Name = "DD_V11"
        Me.DD_V11.Size = New System.Drawing.Size(215, 21)
        Me.DD_V11.TabIndex = 61
        '
        'DD_V03
        '
        Me.DD_V03.FormattingEnabled = True
        Me.DD_V03.Location = New System.Drawing.Point(437, 22)
        Me.DD_V03.Name = "DD_V03"
        Me.DD_V03.Size = New System.Drawing.Size(215, 21)
        Me.DD_V03.TabIndex = 52
        '
        'DD_V02
        '
        Me.DD_V02.FormattingEnabled = True
        Me.DD_V02.Location = New System.Drawing.Point(222, 22)
        Me.DD_V02.Name = "DD_V02"
        Me.DD_V02.Size = New System.Drawing.Size(215, 21)
        Me.DD_V02.TabIndex = 51
        '
        'DD_V01
        '
        Me.DD_V01.FormattingEnabled = True
        Me.DD_V01.Location = New System.Drawing.Point(7, 22)
        Me.DD_V01.Name = "DD_V01"
        Me.DD_V01.Size = New System.Drawing.Size(215, 21)
        Me.DD_V01.TabIndex = 50
        UltraToolTipInfo8.ToolTipText = "Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt" &
    " werden!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_V01, UltraToolTipInfo8)
        '
        'DD_V06
        '
        Me.DD_V06.FormattingEnabled = True
        Me.DD_V06.Location = New System.Drawing.Point(222, 48)
        Me.DD_V06.Name = "DD_V06"
        Me.DD_V06.Size = New System.Drawing.Size(215, 21)
        Me.DD_V06.TabIndex = 56
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(967, 18)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 302
        Me.B_NEU.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Neuen Benutzer aus Vorgabebenutzer anlegen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo2)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'UD_PA
        '
        Me.UD_PA.Location = New System.Drawing.Point(20, 227)
        Me.UD_PA.Margin = New System.Windows.Forms.Padding(4)
        Me.UD_PA.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.UD_PA.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.UD_PA.Name = "UD_PA"
        Me.UD_PA.Size = New System.Drawing.Size(53, 20)
        Me.UD_PA.TabIndex = 19
        UltraToolTipInfo59.ToolTipText = "Punktanzahl der Controls [Standard = 8]"
        Me.UTOOLTIP.SetUltraToolTip(Me.UD_PA, UltraToolTipInfo59)
        Me.UD_PA.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'CB_BOLD
        '
        Me.CB_BOLD.iBSMerkmal01 = Nothing
        Me.CB_BOLD.iBSMerkmal02 = Nothing
        Me.CB_BOLD.Location = New System.Drawing.Point(81, 224)
        Me.CB_BOLD.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BOLD.Name = "CB_BOLD"
        Me.CB_BOLD.Size = New System.Drawing.Size(20, 25)
        Me.CB_BOLD.TabIndex = 20
        UltraToolTipInfo110.ToolTipText = "Aktiviert: Text wird 'Fett' gedruckt.."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BOLD, UltraToolTipInfo110)
        Me.CB_BOLD.UseVisualStyleBackColor = True
        '
        'CB_UPB
        '
        Me.CB_UPB.iBSMerkmal01 = Nothing
        Me.CB_UPB.iBSMerkmal02 = Nothing
        Me.CB_UPB.Location = New System.Drawing.Point(571, 246)
        Me.CB_UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_UPB.Name = "CB_UPB"
        Me.CB_UPB.Size = New System.Drawing.Size(20, 25)
        Me.CB_UPB.TabIndex = 321
        Me.CB_UPB.TabStop = False
        UltraToolTipInfo66.ToolTipText = "Aktiviert: Die Farbe des Fortschrittsbalkens wird aus der Windows Systemsteuerung" &
    " übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UPB, UltraToolTipInfo66)
        Me.CB_UPB.UseVisualStyleBackColor = True
        '
        'CB_PAK
        '
        Me.CB_PAK.iBSMerkmal01 = Nothing
        Me.CB_PAK.iBSMerkmal02 = Nothing
        Me.CB_PAK.Location = New System.Drawing.Point(591, 246)
        Me.CB_PAK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_PAK.Name = "CB_PAK"
        Me.CB_PAK.Size = New System.Drawing.Size(20, 25)
        Me.CB_PAK.TabIndex = 322
        Me.CB_PAK.TabStop = False
        UltraToolTipInfo67.ToolTipText = "Aktiviert: Die Programmaufrufaktivitätenanzeige wird aktiviert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PAK, UltraToolTipInfo67)
        Me.CB_PAK.UseVisualStyleBackColor = True
        '
        'CB_TMP
        '
        Me.CB_TMP.iBSMerkmal01 = Nothing
        Me.CB_TMP.iBSMerkmal02 = Nothing
        Me.CB_TMP.Location = New System.Drawing.Point(216, 127)
        Me.CB_TMP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_TMP.Name = "CB_TMP"
        Me.CB_TMP.Size = New System.Drawing.Size(143, 25)
        Me.CB_TMP.TabIndex = 321
        Me.CB_TMP.Text = "TMP löschen"
        UltraToolTipInfo68.ToolTipText = "Aktiviert: Beim Ende der Bauauftragsrechnung werden alle temporären Dateien gelö" &
    "scht."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TMP, UltraToolTipInfo68)
        Me.CB_TMP.UseVisualStyleBackColor = True
        Me.CB_TMP.Visible = False
        '
        'B_LOESCH
        '
        Me.B_LOESCH.Image = My.Resources.Resources.trash_16
        Me.B_LOESCH.Location = New System.Drawing.Point(325, 18)
        Me.B_LOESCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_LOESCH.Name = "B_LOESCH"
        Me.B_LOESCH.Size = New System.Drawing.Size(40, 25)
        Me.B_LOESCH.TabIndex = 320
        Me.B_LOESCH.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Löschen des gewählten Benutzers!"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LOESCH, UltraToolTipInfo5)
        Me.B_LOESCH.UseVisualStyleBackColor = True
        '
        'CB_KAL_L
        '
        Me.CB_KAL_L.iBSMerkmal01 = Nothing
        Me.CB_KAL_L.iBSMerkmal02 = Nothing
        Me.CB_KAL_L.Location = New System.Drawing.Point(122, 27)
        Me.CB_KAL_L.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAL_L.Name = "CB_KAL_L"
        Me.CB_KAL_L.Size = New System.Drawing.Size(25, 25)
        Me.CB_KAL_L.TabIndex = 74
        Me.CB_KAL_L.TabStop = False
        UltraToolTipInfo39.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der Benutzer hat nur " & _
            "<span style=""text-decoration:underline;"">Leserechte</span> auf die Kalkulationsd" & _
            "aten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAL_L, UltraToolTipInfo39)
        Me.CB_KAL_L.UseVisualStyleBackColor = True
        '
        'DD_LKA
        '
        Me.DD_LKA.FormattingEnabled = True
        Me.DD_LKA.Location = New System.Drawing.Point(189, 282)
        Me.DD_LKA.MaxLength = 255
        Me.DD_LKA.Name = "DD_LKA"
        Me.DD_LKA.Size = New System.Drawing.Size(150, 21)
        Me.DD_LKA.TabIndex = 322
        UltraToolTipInfo105.ToolTipTextFormatted = "Hauptkatalog (Nur Leserechte!) mit den Unterkatalogen für Material, Geräte, Lohng" &
    "ruppen und Stammteilleistungen."
        UltraToolTipInfo105.ToolTipTitle = "Katalog"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_LKA, UltraToolTipInfo105)
        '
        'CB_WORD
        '
        Me.CB_WORD.iBSMerkmal01 = Nothing
        Me.CB_WORD.iBSMerkmal02 = Nothing
        Me.CB_WORD.Location = New System.Drawing.Point(216, 102)
        Me.CB_WORD.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_WORD.Name = "CB_WORD"
        Me.CB_WORD.Size = New System.Drawing.Size(140, 25)
        Me.CB_WORD.TabIndex = 324
        Me.CB_WORD.Text = "WORD aktivieren"
        UltraToolTipInfo109.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo33.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WORD, UltraToolTipInfo109)
        Me.CB_WORD.UseVisualStyleBackColor = True
        Me.CB_WORD.Visible = False
        '
        'B_PDFVIEWER
        '
        Me.B_PDFVIEWER.Image = CType(resources.GetObject("B_PDFVIEWER.Image"), System.Drawing.Image)
        Me.B_PDFVIEWER.Location = New System.Drawing.Point(661, 319)
        Me.B_PDFVIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PDFVIEWER.Name = "B_PDFVIEWER"
        Me.B_PDFVIEWER.Size = New System.Drawing.Size(36, 25)
        Me.B_PDFVIEWER.TabIndex = 674
        Me.B_PDFVIEWER.TabStop = False
        UltraToolTipInfo43.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo29.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PDFVIEWER, UltraToolTipInfo43)
        Me.B_PDFVIEWER.UseVisualStyleBackColor = True
        '
        'PDFVIEWER
        '
        Me.PDFVIEWER.AutoSize = False
        Me.PDFVIEWER.iBSAutoSelect = False
        Me.PDFVIEWER.iBSFNr = 0
        Me.PDFVIEWER.iBSMerkmal01 = Nothing
        Me.PDFVIEWER.iBSMerkmal02 = Nothing
        Me.PDFVIEWER.iBSPruefStatus = Nothing
        Me.PDFVIEWER.iBSSMOD_ok = False
        Me.PDFVIEWER.Location = New System.Drawing.Point(275, 319)
        Me.PDFVIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.PDFVIEWER.MaxLength = 255
        Me.PDFVIEWER.Name = "PDFVIEWER"
        Me.PDFVIEWER.Size = New System.Drawing.Size(385, 25)
        Me.PDFVIEWER.TabIndex = 672
        UltraToolTipInfo30.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo30.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.PDFVIEWER, UltraToolTipInfo30)
        Me.PDFVIEWER.WordWrap = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.GB_AUS)
        Me.Panel1.Controls.Add(Me.GB_MODULE)
        Me.Panel1.Controls.Add(Me.GB_ADMIN)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Controls.Add(Me.GB_FARBE)
        Me.Panel1.Controls.Add(Me.GB_ALLGEMEIN)
        Me.Panel1.Location = New System.Drawing.Point(0, 26)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1265, 750)
        Me.Panel1.TabIndex = 281
        '
        'GB_MODULE
        '
        Me.GB_MODULE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_MODULE.Controls.Add(Me.CB_KAL_L)
        Me.GB_MODULE.Controls.Add(Me.CB_ALF)
        Me.GB_MODULE.Controls.Add(Me.CB_MAS)
        Me.GB_MODULE.Controls.Add(Me.CB_AUS)
        Me.GB_MODULE.Controls.Add(Me.CB_KAL)
        Me.GB_MODULE.Controls.Add(Me.IBSButton1)
        Me.GB_MODULE.Location = New System.Drawing.Point(1073, 70)
        Me.GB_MODULE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MODULE.Name = "GB_MODULE"
        Me.GB_MODULE.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_MODULE.Size = New System.Drawing.Size(180, 141)
        Me.GB_MODULE.TabIndex = 370
        Me.GB_MODULE.TabStop = False
        Me.GB_MODULE.Text = "Module des Benutzers"
        '
        'CB_ALF
        '
        Me.CB_ALF.iBSMerkmal01 = Nothing
        Me.CB_ALF.iBSMerkmal02 = Nothing
        Me.CB_ALF.Location = New System.Drawing.Point(15, 108)
        Me.CB_ALF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ALF.Name = "CB_ALF"
        Me.CB_ALF.Size = New System.Drawing.Size(157, 25)
        Me.CB_ALF.TabIndex = 73
        Me.CB_ALF.TabStop = False
        Me.CB_ALF.Text = "Allgemeinfaktura"
        Me.CB_ALF.UseVisualStyleBackColor = True
        '
        'CB_MAS
        '
        Me.CB_MAS.iBSMerkmal01 = Nothing
        Me.CB_MAS.iBSMerkmal02 = Nothing
        Me.CB_MAS.Location = New System.Drawing.Point(14, 81)
        Me.CB_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MAS.Name = "CB_MAS"
        Me.CB_MAS.Size = New System.Drawing.Size(157, 25)
        Me.CB_MAS.TabIndex = 72
        Me.CB_MAS.TabStop = False
        Me.CB_MAS.Text = "Mengenermittlung"
        Me.CB_MAS.UseVisualStyleBackColor = True
        '
        'CB_AUS
        '
        Me.CB_AUS.iBSMerkmal01 = Nothing
        Me.CB_AUS.iBSMerkmal02 = Nothing
        Me.CB_AUS.Location = New System.Drawing.Point(14, 54)
        Me.CB_AUS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AUS.Name = "CB_AUS"
        Me.CB_AUS.Size = New System.Drawing.Size(157, 25)
        Me.CB_AUS.TabIndex = 71
        Me.CB_AUS.TabStop = False
        Me.CB_AUS.Text = "Ausschreibung"
        Me.CB_AUS.UseVisualStyleBackColor = True
        '
        'CB_KAL
        '
        Me.CB_KAL.iBSMerkmal01 = Nothing
        Me.CB_KAL.iBSMerkmal02 = Nothing
        Me.CB_KAL.Location = New System.Drawing.Point(14, 27)
        Me.CB_KAL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAL.Name = "CB_KAL"
        Me.CB_KAL.Size = New System.Drawing.Size(100, 25)
        Me.CB_KAL.TabIndex = 70
        Me.CB_KAL.TabStop = False
        Me.CB_KAL.Text = "Kalkulation"
        Me.CB_KAL.UseVisualStyleBackColor = True
        '
        'GB_ADMIN
        '
        Me.GB_ADMIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ADMIN.Controls.Add(Me.B_LOESCH)
        Me.GB_ADMIN.Controls.Add(Me.B_NEU)
        Me.GB_ADMIN.Controls.Add(Me.USER_NEU_NAME)
        Me.GB_ADMIN.Controls.Add(Me.USER_NEU_LB)
        Me.GB_ADMIN.Controls.Add(Me.USER_NEU)
        Me.GB_ADMIN.Controls.Add(Me.CB_ADMIN)
        Me.GB_ADMIN.Controls.Add(Me.IBSLabel12)
        Me.GB_ADMIN.Controls.Add(Me.DD_USER)
        Me.GB_ADMIN.Controls.Add(Me.B_EMAIL)
        Me.GB_ADMIN.Location = New System.Drawing.Point(4, 9)
        Me.GB_ADMIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ADMIN.Name = "GB_ADMIN"
        Me.GB_ADMIN.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_ADMIN.Size = New System.Drawing.Size(1253, 53)
        Me.GB_ADMIN.TabIndex = 51
        Me.GB_ADMIN.TabStop = False
        '
        'USER_NEU_NAME
        '
        Me.USER_NEU_NAME.AutoSize = False
        Me.USER_NEU_NAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.USER_NEU_NAME.iBSAutoSelect = False
        Me.USER_NEU_NAME.iBSFNr = 0
        Me.USER_NEU_NAME.iBSMerkmal01 = Nothing
        Me.USER_NEU_NAME.iBSMerkmal02 = Nothing
        Me.USER_NEU_NAME.iBSPruefStatus = Nothing
        Me.USER_NEU_NAME.iBSSMOD_ok = False
        Me.USER_NEU_NAME.Location = New System.Drawing.Point(727, 18)
        Me.USER_NEU_NAME.MaxLength = 35
        Me.USER_NEU_NAME.Name = "USER_NEU_NAME"
        Me.USER_NEU_NAME.Size = New System.Drawing.Size(240, 25)
        Me.USER_NEU_NAME.TabIndex = 301
        Me.USER_NEU_NAME.WordWrap = False
        '
        'USER_NEU_LB
        '
        Me.USER_NEU_LB.iBSMerkmal01 = Nothing
        Me.USER_NEU_LB.iBSMerkmal02 = Nothing
        Me.USER_NEU_LB.Location = New System.Drawing.Point(528, 18)
        Me.USER_NEU_LB.Name = "USER_NEU_LB"
        Me.USER_NEU_LB.Size = New System.Drawing.Size(73, 25)
        Me.USER_NEU_LB.TabIndex = 319
        Me.USER_NEU_LB.Text = "Anlegen"
        Me.USER_NEU_LB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(10, 18)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(73, 25)
        Me.IBSLabel12.TabIndex = 295
        Me.IBSLabel12.Text = "Benutzer"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_USER
        '
        Me.DD_USER.AutoSize = False
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER.DisplayLayout.Appearance = Appearance14
        Me.DD_USER.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
    End Sub

End Class
