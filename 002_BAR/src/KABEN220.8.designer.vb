Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEN220))
        Me.tsb_TSNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tsb_TSNR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_TSNR.MaxLength = 15
        Me.tsb_TSNR.Name = "tsb_TSNR"
        Me.tsb_TSNR.Size = New System.Drawing.Size(100, 25)
        Me.tsb_TSNR.ToolTipText = "Nummer der Stamm-TL."
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = CType(resources.GetObject("tsb_NORM.Image"), System.Drawing.Image)
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator92
        '
        Me.ToolStripSeparator92.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
        Me.ToolStripSeparator92.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_UM
        '
        Me.tsb_UM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_UM.CheckOnClick = True
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = CType(resources.GetObject("tsb_UM.Image"), System.Drawing.Image)
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_UM.ToolTipText = "Umschalten der Stammdatenfenster [TL/MA/GE/LO] von Intern auf Extern und umgekehr" &
    "t."
        '
        'ToolStripSeparator91
        '
        Me.ToolStripSeparator91.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LK
        '
        Me.tsb_LK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LK.Name = "tsb_LK"
        Me.tsb_LK.Size = New System.Drawing.Size(25, 22)
        Me.tsb_LK.Text = "Ka"
        Me.tsb_LK.ToolTipText = "Aktivieren Lohnstamm."
        '
        'tss_LK
        '
        Me.tss_LK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LK.Name = "tss_LK"
        Me.tss_LK.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LL
        '
        Me.tsb_LL.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LL.Image = CType(resources.GetObject("tsb_LL.Image"), System.Drawing.Image)
        Me.tsb_LL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LL.Name = "tsb_LL"
        Me.tsb_LL.Size = New System.Drawing.Size(24, 22)
        Me.tsb_LL.Text = "Lo"
        Me.tsb_LL.ToolTipText = "Aktivieren Lohnstamm."
        '
        'tss_LL
        '
        Me.tss_LL.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LL.Name = "tss_LL"
        Me.tss_LL.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LG
        '
        Me.tsb_LG.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LG.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LG.Image = CType(resources.GetObject("tsb_LG.Image"), System.Drawing.Image)
        Me.tsb_LG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LG.Name = "tsb_LG"
        Me.tsb_LG.Size = New System.Drawing.Size(27, 22)
        Me.tsb_LG.Text = "Ge"
        Me.tsb_LG.ToolTipText = "Aktivieren Geräte."
        '
        'tss_LG
        '
        Me.tss_LG.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LG.Name = "tss_LG"
        Me.tss_LG.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LM
        '
        Me.tsb_LM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LM.Image = CType(resources.GetObject("tsb_LM.Image"), System.Drawing.Image)
        Me.tsb_LM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LM.Name = "tsb_LM"
        Me.tsb_LM.Size = New System.Drawing.Size(28, 22)
        Me.tsb_LM.Text = "Ma"
        Me.tsb_LM.ToolTipText = "Aktivieren Material."
        '
        'tss_LM
        '
        Me.tss_LM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LM.Name = "tss_LM"
        Me.tss_LM.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LT
        '
        Me.tsb_LT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LT.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LT.Image = CType(resources.GetObject("tsb_LT.Image"), System.Drawing.Image)
        Me.tsb_LT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LT.Name = "tsb_LT"
        Me.tsb_LT.Size = New System.Drawing.Size(24, 22)
        Me.tsb_LT.Text = "TL"
        Me.tsb_LT.ToolTipText = "Aktivieren Stamm-TL."
        '
        'tss_LT
        '
        Me.tss_LT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LT.Name = "tss_LT"
        Me.tss_LT.Size = New System.Drawing.Size(6, 25)
        '
        'KABEN220
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "KABEN220"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABEN220 - EKT Kalkulation"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EKEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TLEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EK215, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EH_KALK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GH_KALK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_KALK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_KALK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VA_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_ZIEL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EKSAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_PROJEKT.PerformLayout()
        CType(Me.H_PA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_ZIEL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NEP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_VLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VLI.ResumeLayout(False)
        Me.SPLITTER_HL2.Panel1.ResumeLayout(False)
        Me.SPLITTER_HL2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL2.ResumeLayout(False)
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL3.Panel1.ResumeLayout(False)
        Me.SPLITTER_HL3.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HL3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL3.ResumeLayout(False)
        Me.SPLITTER_HL4.Panel1.ResumeLayout(False)
        Me.SPLITTER_HL4.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HL4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL4.ResumeLayout(False)
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_ZIEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HMI.ResumeLayout(False)
        Me.KAANZ_Panel.ResumeLayout(False)
        Me.EKSAM_Panel.ResumeLayout(False)
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_TLEIN.ResumeLayout(False)
        Me.SPLITTER_TLEIN.Panel1.ResumeLayout(False)
        Me.SPLITTER_TLEIN.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_TLEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_TLEIN.ResumeLayout(False)
        Me.SPLITTER_HR2.Panel1.ResumeLayout(False)
        Me.SPLITTER_HR2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HR2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HR2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
