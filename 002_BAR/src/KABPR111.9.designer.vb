Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Me.IBSLabel41.Text = "Stellenanzahl: Stufe 3 der Position, z.B. 'Bauabschnitt' [0,...,3 Stellen]"
        Me.IBSLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel42
        '
        Me.IBSLabel42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel42.iBSMerkmal01 = Nothing
        Me.IBSLabel42.iBSMerkmal02 = Nothing
        Me.IBSLabel42.Location = New System.Drawing.Point(7, 149)
        Me.IBSLabel42.Name = "IBSLabel42"
        Me.IBSLabel42.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel42.TabIndex = 272
        Me.IBSLabel42.Text = "Stufe 3"
        Me.IBSLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel43
        '
        Me.IBSLabel43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel43.iBSMerkmal01 = Nothing
        Me.IBSLabel43.iBSMerkmal02 = Nothing
        Me.IBSLabel43.Location = New System.Drawing.Point(147, 125)
        Me.IBSLabel43.Name = "IBSLabel43"
        Me.IBSLabel43.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel43.TabIndex = 270
        Me.IBSLabel43.Text = "Stellenanzahl: Stufe 2 der Position, z.B. 'Los' [0,...,3 Stellen]"
        Me.IBSLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel44
        '
        Me.IBSLabel44.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel44.iBSMerkmal01 = Nothing
        Me.IBSLabel44.iBSMerkmal02 = Nothing
        Me.IBSLabel44.Location = New System.Drawing.Point(7, 125)
        Me.IBSLabel44.Name = "IBSLabel44"
        Me.IBSLabel44.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel44.TabIndex = 269
        Me.IBSLabel44.Text = "Stufe 2"
        Me.IBSLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel45
        '
        Me.IBSLabel45.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel45.iBSMerkmal01 = Nothing
        Me.IBSLabel45.iBSMerkmal02 = Nothing
        Me.IBSLabel45.Location = New System.Drawing.Point(147, 102)
        Me.IBSLabel45.Name = "IBSLabel45"
        Me.IBSLabel45.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel45.TabIndex = 267
        Me.IBSLabel45.Text = "Stellenanzahl: Stufe 1 der Position, z.B. 'Titel' [0,...,3 Stellen]"
        Me.IBSLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel46
        '
        Me.IBSLabel46.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel46.iBSMerkmal01 = Nothing
        Me.IBSLabel46.iBSMerkmal02 = Nothing
        Me.IBSLabel46.Location = New System.Drawing.Point(7, 102)
        Me.IBSLabel46.Name = "IBSLabel46"
        Me.IBSLabel46.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel46.TabIndex = 266
        Me.IBSLabel46.Text = "Stufe 1"
        Me.IBSLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel47
        '
        Me.IBSLabel47.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel47.iBSMerkmal01 = Nothing
        Me.IBSLabel47.iBSMerkmal02 = Nothing
        Me.IBSLabel47.Location = New System.Drawing.Point(148, 37)
        Me.IBSLabel47.Name = "IBSLabel47"
        Me.IBSLabel47.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel47.TabIndex = 264
        Me.IBSLabel47.Text = "Stellenanzahl: Index der Position [0,...,3 Stellen]"
        Me.IBSLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel48
        '
        Me.IBSLabel48.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel48.iBSMerkmal01 = Nothing
        Me.IBSLabel48.iBSMerkmal02 = Nothing
        Me.IBSLabel48.Location = New System.Drawing.Point(7, 39)
        Me.IBSLabel48.Name = "IBSLabel48"
        Me.IBSLabel48.Size = New System.Drawing.Size(81, 23)
        Me.IBSLabel48.TabIndex = 263
        Me.IBSLabel48.Text = "Index"
        Me.IBSLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel49
        '
        Me.IBSLabel49.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel49.iBSMerkmal01 = Nothing
        Me.IBSLabel49.iBSMerkmal02 = Nothing
        Me.IBSLabel49.Location = New System.Drawing.Point(147, 12)
        Me.IBSLabel49.Name = "IBSLabel49"
        Me.IBSLabel49.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel49.TabIndex = 261
        Me.IBSLabel49.Text = "Stellenanzahl: Positionsnummer [1,2,...,8 Stellen]"
        Me.IBSLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel50
        '
        Me.IBSLabel50.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel50.iBSMerkmal01 = Nothing
        Me.IBSLabel50.iBSMerkmal02 = Nothing
        Me.IBSLabel50.Location = New System.Drawing.Point(7, 10)
        Me.IBSLabel50.Name = "IBSLabel50"
        Me.IBSLabel50.Size = New System.Drawing.Size(100, 23)
        Me.IBSLabel50.TabIndex = 260
        Me.IBSLabel50.Text = "Positionsnummer"
        Me.IBSLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        Me.UTOOLTIP.DisplayStyle = CType(2, Infragistics.Win.ToolTipDisplayStyle)
        Me.UTOOLTIP.ToolTipImage = CType(3, Infragistics.Win.ToolTipImage)
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'ToolStripSeparator138
        '
        Me.ToolStripSeparator138.Name = "ToolStripSeparator138"
        Me.ToolStripSeparator138.Size = New System.Drawing.Size(243, 6)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'KABPR111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1377, 925)
        Me.ContextMenuStrip = Me.cnm218
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.mnu_PGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnu_PGM
        Me.Name = "KABPR111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPR111 - Projektverwaltung"
        Me.Controls.SetChildIndex(Me.mnu_PGM, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.mnu_PGM.ResumeLayout(False)
        Me.mnu_PGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KUBEZ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BAUAKTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PLANUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_BAK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_BAK.ResumeLayout(False)
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        Me.GB_ALG.PerformLayout()
        CType(Me.DD_UST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UHRZEIT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B_GRINFO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRUPPE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BRIEFBOGEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_MASKE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REFERENZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUBMISSION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAULEITER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KALKULATOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UPROVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KUERZEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KUBEZ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KUBEZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HLI.Panel1.PerformLayout()
        Me.SPLITTER_HLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HLI.ResumeLayout(False)
        Me.PRAUS_Panel.ResumeLayout(False)
        CType(Me.PRAUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DRANZ_PANEL.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PVANZ_alt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALL.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.ResumeLayout(False)
        Me.SPLITTER_HRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_HRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.ResumeLayout(False)
        CType(Me.GB_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_TEXT.ResumeLayout(False)
        Me.SPLITTER_RV1.Panel1.ResumeLayout(False)
        Me.SPLITTER_RV1.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_RV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_RV1.ResumeLayout(False)
        Me.SPLITTER_RV2.Panel1.ResumeLayout(False)
        Me.SPLITTER_RV2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_RV2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_RV2.ResumeLayout(False)
        Me.SPLITTER_RV3.Panel1.ResumeLayout(False)
        Me.SPLITTER_RV3.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_RV3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_RV3.ResumeLayout(False)
        CType(Me.A250, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E250, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OZ.ResumeLayout(False)
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm111.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
