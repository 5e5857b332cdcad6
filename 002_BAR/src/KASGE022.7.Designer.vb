Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASGE022))
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.Default, "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten darge" &
        "stellt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder " &
        "Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" &
        "hema: Beginnt mit...", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        UltraToolTipInfo39.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo39.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo39)
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(346, 696)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(120, 25)
        Me.F2.TabIndex = 84
        Me.F2.Text = "F2: Struktur Ein"
        UltraToolTipInfo40.ToolTipText = "Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten darge" &
    "stellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo40)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(223, 26)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(250, 25)
        Me.SUEIN.TabIndex = 335
        UltraToolTipInfo41.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder " &
    "Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" &
    "hema: Beginnt mit..."
        UltraToolTipInfo41.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo41)
        Me.SUEIN.WordWrap = False
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(226, 696)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(120, 25)
        Me.F1.TabIndex = 85
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo42.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo42)
        Me.UPB.Location = New System.Drawing.Point(3, 693)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(946, 696)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 86
        Me.F11.Text = "F11: Drucken"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1192, 760)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.B_FONT)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KASGE022"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASGE022 - Geräte"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.B_FONT, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.Panel_LI.ResumeLayout(False)
        CType(Me.XXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RE.ResumeLayout(False)
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KEY.ResumeLayout(False)
        CType(Me.H_COPY_KAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_COPY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        Me.PANEL_VOR.ResumeLayout(False)
        Me.GB_VOR.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GE_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GE_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHMIFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERBRAUCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSTG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SAKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STD_REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEWICHT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STD_MON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AJAHR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANSCHAFFUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_SUMME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_REP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_REP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_REP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_VERSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_VERSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_VERSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_ZINS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_ZINS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_ZINS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZINS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_AFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR_AFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_AFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MA_GRU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KT_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GRUPPE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LO_GRU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_KOS_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KT_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MA_EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LO_STD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
