Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABME310))
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.BPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance16.TextHAlignAsString = "Left"
        Me.BPANZ.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.BPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.BPANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Me.BPANZ.DisplayLayout.Override.RowAppearance = Appearance17
        Me.BPANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BPANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance18
        Me.BPANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BPANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BPANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BPANZ.iBSHilfe_Einsprung = Nothing
        Me.BPANZ.iBSMerkmal01 = Nothing
        Me.BPANZ.iBSMerkmal02 = Nothing
        Me.BPANZ.Location = New System.Drawing.Point(0, 0)
        Me.BPANZ.Name = "BPANZ"
        Me.BPANZ.Size = New System.Drawing.Size(188, 223)
        Me.BPANZ.TabIndex = 820
        Me.BPANZ.Visible = False
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(3, 60)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1260, 40)
        Me.GB_PROJEKT.TabIndex = 297
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(892, 917)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 299
        Me.F7.Text = "F7: Ende"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 917)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(20, 25)
        Me.UPB.TabIndex = 300
        Me.UPB.Text = "[Formatted]"
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'KABME310
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1262, 977)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.CB_OFF)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.CB_FOWI)
        Me.Controls.Add(Me.CB_FH)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.GB_PROJEKT)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "KABME310"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABME310 - Mengenermittlung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.GB_PROJEKT, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F4, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.CB_FH, 0)
        Me.Controls.SetChildIndex(Me.CB_FOWI, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.Controls.SetChildIndex(Me.CB_OFF, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOM_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TERM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIBOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA11_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA11_ADR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA11_KTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_TERM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLATT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BL_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HL2.Panel1.ResumeLayout(False)
        Me.SPLITTER_HL2.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HL2.ResumeLayout(False)
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FAK.ResumeLayout(False)
        CType(Me.GB_FAK_BTX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_BNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK_ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_DA11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_DA11.ResumeLayout(False)
        CType(Me.DA11_BNR, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HMI.ResumeLayout(False)
        CType(Me.RBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLATT_T01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.E01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GS_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FAKTOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADRESSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_HRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.ResumeLayout(False)
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
