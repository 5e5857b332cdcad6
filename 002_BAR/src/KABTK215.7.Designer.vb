Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTK215))
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umschalten der Stammdatenanzeige [Baum<-->Liste]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.SUANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.SUANZ.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.SUANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.SUANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.SUANZ.DisplayLayout.Override.RowAppearance = Appearance19
        Me.SUANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SUANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.SUANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SUANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SUANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SUANZ.iBSHilfe_Einsprung = Nothing
        Me.SUANZ.iBSMerkmal01 = Nothing
        Me.SUANZ.iBSMerkmal02 = Nothing
        Me.SUANZ.Location = New System.Drawing.Point(0, 45)
        Me.SUANZ.Name = "SUANZ"
        Me.SUANZ.Size = New System.Drawing.Size(250, 170)
        Me.SUANZ.TabIndex = 17
        '
        'GB_3
        '
        Me.GB_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_3.Controls.Add(Me.SUEIN)
        Me.GB_3.Controls.Add(Me.B_SUCH)
        Me.GB_3.iBSHilfe_Einsprung = Nothing
        Me.GB_3.iBSMerkmal01 = Nothing
        Me.GB_3.iBSMerkmal02 = Nothing
        Me.GB_3.Location = New System.Drawing.Point(0, 0)
        Me.GB_3.Name = "GB_3"
        Me.GB_3.Size = New System.Drawing.Size(343, 42)
        Me.GB_3.TabIndex = 14
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = CType(resources.GetObject("B_SUCH.Image"), System.Drawing.Image)
        Me.B_SUCH.Location = New System.Drawing.Point(309, 8)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 12
        UltraToolTipInfo5.ToolTipText = "Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo5)
        Me.B_SUCH.UseVisualStyleBackColor = True
        Me.B_SUCH.Visible = False
        '
        'GB_STAMM
        '
        Me.GB_STAMM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_STAMM.Controls.Add(Me.B_UM)
        Me.GB_STAMM.Controls.Add(Me.B_PV)
        Me.GB_STAMM.Controls.Add(Me.CB_MA)
        Me.GB_STAMM.Controls.Add(Me.CB_GE)
        Me.GB_STAMM.Controls.Add(Me.CB_TL)
        Me.GB_STAMM.Controls.Add(Me.CB_LO)
        Me.GB_STAMM.iBSHilfe_Einsprung = Nothing
        Me.GB_STAMM.iBSMerkmal01 = Nothing
        Me.GB_STAMM.iBSMerkmal02 = Nothing
        Me.GB_STAMM.Location = New System.Drawing.Point(3, 4)
        Me.GB_STAMM.Name = "GB_STAMM"
        Me.GB_STAMM.Size = New System.Drawing.Size(343, 42)
        Me.GB_STAMM.TabIndex = 3
        '
        'B_UM
        '
        Me.B_UM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_UM.Image = CType(resources.GetObject("B_UM.Image"), System.Drawing.Image)
        Me.B_UM.Location = New System.Drawing.Point(272, 10)
        Me.B_UM.Name = "B_UM"
        Me.B_UM.Size = New System.Drawing.Size(31, 23)
        Me.B_UM.TabIndex = 274
        UltraToolTipInfo6.ToolTipText = "Umschalten der Stammdatenanzeige [Baum<-->Liste]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_UM, UltraToolTipInfo6)
        Me.B_UM.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'cms_MAANZ
        '
        Me.cms_MAANZ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.cms_MAANZ.Name = "cms_MAANZ"
        Me.cms_MAANZ.Size = New System.Drawing.Size(276, 28)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(275, 24)
        Me.ToolStripMenuItem2.Text = "Übernahme in Materialstamm"
        '
        'KABTK215
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Name = "KABTK215"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABTK215 - TL Kalkulation"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_DROZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UMPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GES_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GES_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EIN_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EIN_H, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OZ.ResumeLayout(False)
        CType(Me.OZ_LVM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HLI.ResumeLayout(False)
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KAANZ.ResumeLayout(False)
        Me.Panel_EKT.ResumeLayout(False)
        Me.SPLITTER_EKT.Panel1.ResumeLayout(False)
        Me.SPLITTER_EKT.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_EKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_EKT.ResumeLayout(False)
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EKTTL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TLEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_VLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VLI.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VL2.Panel1.ResumeLayout(False)
        Me.SPLITTER_VL2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VL2.ResumeLayout(False)
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_01.ResumeLayout(False)
        Me.GB_01.PerformLayout()
        CType(Me.WieVorPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_HRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.ResumeLayout(False)
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_3.ResumeLayout(False)
        CType(Me.GB_STAMM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_STAMM.ResumeLayout(False)
        Me.cms_MAANZ.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
