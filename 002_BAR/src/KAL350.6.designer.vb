Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        ToolStripSeparator33.Name = "ToolStripSeparator33"
        ToolStripSeparator33.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_INFO
        '
        tsm_INFO.Name = "tsm_INFO"
        tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        tsm_INFO.Size = New System.Drawing.Size(141, 22)
        tsm_INFO.Text = "Info"
        tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        tsm_FAVI.Name = "tsm_FAVI"
        tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        tsm_FAVI.Text = "Fernwartung"
        ToolStripSeparator34.Name = "ToolStripSeparator34"
        ToolStripSeparator34.Size = New System.Drawing.Size(138, 6)
        '
        'tscb_BANK
        '
        tscb_BANK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        tscb_BANK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        tscb_BANK.Name = "tscb_BANK"
        tscb_BANK.Size = New System.Drawing.Size(315, 23)
        tscb_BANK.ToolTipText = "Die eigene Bankverbindung zur Rechnungsstellung."
        tscb_BANK.Visible = False
        '
        'toolstripPGM
        '
        toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripSeparator1, tsb_CALC, tsb_EDITOR, tsbHardCopy, tsb_QUICKY, ToolStripSeparator5, tsb_PAUSCHAL, ToolStripSeparator57, tsb_VONBIS, ToolStripSeparator37, tsb_NORM})
        toolstripPGM.Location = New System.Drawing.Point(0, 27)
        toolstripPGM.Name = "toolstripPGM"
        toolstripPGM.Size = New System.Drawing.Size(1342, 27)
        toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_CALC.Name = "tsb_CALC"
        tsb_CALC.Size = New System.Drawing.Size(24, 24)
        tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_EDITOR.Name = "tsb_EDITOR"
        tsb_EDITOR.Size = New System.Drawing.Size(24, 24)
        tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        tsbHardCopy.Name = "tsbHardCopy"
        tsbHardCopy.Size = New System.Drawing.Size(24, 24)
        tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'tsb_QUICKY
        '
        tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
        tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_QUICKY.Name = "tsb_QUICKY"
        tsb_QUICKY.Size = New System.Drawing.Size(24, 24)
        tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_PAUSCHAL
        '
        tsb_PAUSCHAL.CheckOnClick = True
        tsb_PAUSCHAL.Image = Global.BAR.My.Resources.Resources.edit_16
        tsb_PAUSCHAL.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_PAUSCHAL.Name = "tsb_PAUSCHAL"
        tsb_PAUSCHAL.Size = New System.Drawing.Size(129, 24)
        tsb_PAUSCHAL.Text = "Pauschalrechnung"
        '
        'ToolStripSeparator57
        '
        ToolStripSeparator57.Name = "ToolStripSeparator57"
        ToolStripSeparator57.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_VONBIS
        '
        tsb_VONBIS.CheckOnClick = True
        tsb_VONBIS.Image = Global.BAR.My.Resources.Resources.cut_16
        tsb_VONBIS.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_VONBIS.Name = "tsb_VONBIS"
        tsb_VONBIS.Size = New System.Drawing.Size(120, 24)
        tsb_VONBIS.Text = "Eingabe Von | Bis"
        tsb_VONBIS.ToolTipText = "Eingabe eines Positionsbereiches (Von | Bis Position)."
        '
        'ToolStripSeparator37
        '
        ToolStripSeparator37.Name = "ToolStripSeparator37"
        ToolStripSeparator37.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        tsb_NORM.Name = "tsb_NORM"
        tsb_NORM.Size = New System.Drawing.Size(24, 24)
        tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripMenuItem1
        '
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'OFD
        '
        OFD.FileName = "OpenFileDialog1"
        '
        'Panel2
        '
        Panel2.Controls.Add(Me.GB_FIBUCH)
        Panel2.Location = New System.Drawing.Point(1002, 59)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(330, 662)
        Panel2.TabIndex = 846
        '
        'GB_FIBUCH
        '
        Me.GB_FIBUCH.Controls.Add(Me.SPLITTER_FIBUCH)
        Me.GB_FIBUCH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_FIBUCH.iBSHilfe_Einsprung = Nothing
        Me.GB_FIBUCH.iBSMerkmal01 = Nothing
        Me.GB_FIBUCH.iBSMerkmal02 = Nothing
        Me.GB_FIBUCH.Location = New System.Drawing.Point(0, 0)
        Me.GB_FIBUCH.Name = "GB_FIBUCH"
        Me.GB_FIBUCH.Size = New System.Drawing.Size(330, 662)
        Me.GB_FIBUCH.TabIndex = 846
        Me.GB_FIBUCH.Text = "Fibuch"
        '
        'SPLITTER_FIBUCH
        '
        Me.SPLITTER_FIBUCH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_FIBUCH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_FIBUCH.Location = New System.Drawing.Point(3, 16)
        Me.SPLITTER_FIBUCH.Name = "SPLITTER_FIBUCH"
        Me.SPLITTER_FIBUCH.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_FIBUCH.Panel1
        '
        Me.SPLITTER_FIBUCH.Panel1.Controls.Add(Me.FBANZ)
        '
        'SPLITTER_FIBUCH.Panel2
        '
        Me.SPLITTER_FIBUCH.Panel2.Controls.Add(Me.FFANZ)
        Me.SPLITTER_FIBUCH.Size = New System.Drawing.Size(324, 643)
        Me.SPLITTER_FIBUCH.SplitterDistance = 320
        Me.SPLITTER_FIBUCH.TabIndex = 275
        Me.SPLITTER_FIBUCH.TabStop = False
        '
        'FBANZ
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FBANZ.DisplayLayout.Appearance = Appearance1
        Me.FBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.FBANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.FBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.FBANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FBANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.FBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.FBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FBANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.FBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FBANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.FBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance9.TextHAlignAsString = "Left"
        Me.FBANZ.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.FBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.FBANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.FBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.FBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FBANZ.iBSHilfe_Einsprung = Nothing
        Me.FBANZ.iBSMerkmal01 = Nothing
        Me.FBANZ.iBSMerkmal02 = Nothing
        Me.FBANZ.Location = New System.Drawing.Point(14, 13)
        Me.FBANZ.Name = "FBANZ"
        Me.FBANZ.Size = New System.Drawing.Size(117, 148)
        Me.FBANZ.TabIndex = 873
        Me.FBANZ.Visible = False
        '
        'FFANZ
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FFANZ.DisplayLayout.Appearance = Appearance13
        Me.FFANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FFANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.FFANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FFANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.FFANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FFANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.FFANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FFANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FFANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FFANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.FFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.FFANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FFANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.FFANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FFANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.FFANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.FFANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.FFANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FFANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.FFANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.FFANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FFANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.FFANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FFANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FFANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FFANZ.iBSHilfe_Einsprung = Nothing
        Me.FFANZ.iBSMerkmal01 = Nothing
        Me.FFANZ.iBSMerkmal02 = Nothing
        Me.FFANZ.Location = New System.Drawing.Point(30, 10)
        Me.FFANZ.Name = "FFANZ"
        Me.FFANZ.Size = New System.Drawing.Size(117, 148)
        Me.FFANZ.TabIndex = 874
        Me.FFANZ.Visible = False
        '
        'KAL350
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1342, 810)
        Me.Controls.Add(Panel2)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.UPB)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL350"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL350 - Drucken Rechnung"
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Panel2, 0)
        CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KOM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KOM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BABZUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_MKZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ZTANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MWKORR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EXAUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TBNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUMO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox4.ResumeLayout(False)
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUF_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUF_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_VT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PLANER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_LDATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_ARNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AUS.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox3.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        toolstripPGM.ResumeLayout(False)
        toolstripPGM.PerformLayout()
        Panel2.ResumeLayout(False)
        CType(Me.GB_FIBUCH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FIBUCH.ResumeLayout(False)
        Me.SPLITTER_FIBUCH.Panel1.ResumeLayout(False)
        Me.SPLITTER_FIBUCH.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_FIBUCH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_FIBUCH.ResumeLayout(False)
        CType(Me.FBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FFANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
