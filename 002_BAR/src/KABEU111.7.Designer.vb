Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEU111))
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 5 gesetzt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 4 gesetzt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 3 gesetzt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 1 gesetzt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 2 gesetzt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_16N, UltraToolTipInfo18)
        Me.CB_16N.UseVisualStyleBackColor = True
        '
        'CB_16I
        '
        Me.CB_16I.iBSMerkmal01 = Nothing
        Me.CB_16I.iBSMerkmal02 = Nothing
        Me.CB_16I.Location = New System.Drawing.Point(245, 393)
        Me.CB_16I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_16I.Name = "CB_16I"
        Me.CB_16I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_16I.Size = New System.Drawing.Size(21, 23)
        Me.CB_16I.TabIndex = 885
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_16I, UltraToolTipInfo19)
        Me.CB_16I.UseVisualStyleBackColor = True
        '
        'CB_16P
        '
        Me.CB_16P.iBSMerkmal01 = Nothing
        Me.CB_16P.iBSMerkmal02 = Nothing
        Me.CB_16P.Location = New System.Drawing.Point(221, 393)
        Me.CB_16P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_16P.Name = "CB_16P"
        Me.CB_16P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_16P.Size = New System.Drawing.Size(21, 23)
        Me.CB_16P.TabIndex = 884
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_16P, UltraToolTipInfo20)
        Me.CB_16P.UseVisualStyleBackColor = True
        '
        'CB_161
        '
        Me.CB_161.iBSMerkmal01 = Nothing
        Me.CB_161.iBSMerkmal02 = Nothing
        Me.CB_161.Location = New System.Drawing.Point(197, 393)
        Me.CB_161.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_161.Name = "CB_161"
        Me.CB_161.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_161.Size = New System.Drawing.Size(21, 23)
        Me.CB_161.TabIndex = 883
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_161, UltraToolTipInfo21)
        Me.CB_161.UseVisualStyleBackColor = True
        '
        'CB_162
        '
        Me.CB_162.iBSMerkmal01 = Nothing
        Me.CB_162.iBSMerkmal02 = Nothing
        Me.CB_162.Location = New System.Drawing.Point(173, 393)
        Me.CB_162.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_162.Name = "CB_162"
        Me.CB_162.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_162.Size = New System.Drawing.Size(21, 23)
        Me.CB_162.TabIndex = 882
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_162, UltraToolTipInfo22)
        Me.CB_162.UseVisualStyleBackColor = True
        '
        'CB_163
        '
        Me.CB_163.iBSMerkmal01 = Nothing
        Me.CB_163.iBSMerkmal02 = Nothing
        Me.CB_163.Location = New System.Drawing.Point(149, 393)
        Me.CB_163.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_163.Name = "CB_163"
        Me.CB_163.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_163.Size = New System.Drawing.Size(21, 23)
        Me.CB_163.TabIndex = 881
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_163, UltraToolTipInfo23)
        Me.CB_163.UseVisualStyleBackColor = True
        '
        'CB_164
        '
        Me.CB_164.iBSMerkmal01 = Nothing
        Me.CB_164.iBSMerkmal02 = Nothing
        Me.CB_164.Location = New System.Drawing.Point(125, 393)
        Me.CB_164.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_164.Name = "CB_164"
        Me.CB_164.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_164.Size = New System.Drawing.Size(21, 23)
        Me.CB_164.TabIndex = 880
        UltraToolTipInfo24.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_164, UltraToolTipInfo24)
        Me.CB_164.UseVisualStyleBackColor = True
        '
        'CB_165
        '
        Me.CB_165.iBSMerkmal01 = Nothing
        Me.CB_165.iBSMerkmal02 = Nothing
        Me.CB_165.Location = New System.Drawing.Point(101, 393)
        Me.CB_165.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_165.Name = "CB_165"
        Me.CB_165.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_165.Size = New System.Drawing.Size(21, 23)
        Me.CB_165.TabIndex = 879
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_165, UltraToolTipInfo25)
        Me.CB_165.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 667)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 2)
        Me.GroupBox1.TabIndex = 875
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(0, -75)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 0)
        Me.GroupBox3.TabIndex = 876
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'CB_META_5
        '
        Me.CB_META_5.iBSMerkmal01 = Nothing
        Me.CB_META_5.iBSMerkmal02 = Nothing
        Me.CB_META_5.Location = New System.Drawing.Point(199, 725)
        Me.CB_META_5.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_5.Name = "CB_META_5"
        Me.CB_META_5.Size = New System.Drawing.Size(45, 25)
        Me.CB_META_5.TabIndex = 874
        Me.CB_META_5.Text = "5"
        UltraToolTipInfo26.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 5 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_5, UltraToolTipInfo26)
        Me.CB_META_5.UseVisualStyleBackColor = True
        '
        'CB_META_4
        '
        Me.CB_META_4.iBSMerkmal01 = Nothing
        Me.CB_META_4.iBSMerkmal02 = Nothing
        Me.CB_META_4.Location = New System.Drawing.Point(154, 725)
        Me.CB_META_4.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_4.Name = "CB_META_4"
        Me.CB_META_4.Size = New System.Drawing.Size(45, 25)
        Me.CB_META_4.TabIndex = 873
        Me.CB_META_4.Text = "4"
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 4 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_4, UltraToolTipInfo27)
        Me.CB_META_4.UseVisualStyleBackColor = True
        '
        'CB_META_3
        '
        Me.CB_META_3.iBSMerkmal01 = Nothing
        Me.CB_META_3.iBSMerkmal02 = Nothing
        Me.CB_META_3.Location = New System.Drawing.Point(109, 725)
        Me.CB_META_3.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_3.Name = "CB_META_3"
        Me.CB_META_3.Size = New System.Drawing.Size(45, 25)
        Me.CB_META_3.TabIndex = 872
        Me.CB_META_3.Text = "3"
        UltraToolTipInfo28.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 3 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_3, UltraToolTipInfo28)
        Me.CB_META_3.UseVisualStyleBackColor = True
        '
        'CB_META_1
        '
        Me.CB_META_1.iBSMerkmal01 = Nothing
        Me.CB_META_1.iBSMerkmal02 = Nothing
        Me.CB_META_1.Location = New System.Drawing.Point(16, 725)
        Me.CB_META_1.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_1.Name = "CB_META_1"
        Me.CB_META_1.Size = New System.Drawing.Size(45, 25)
        Me.CB_META_1.TabIndex = 871
        Me.CB_META_1.Text = "1"
        UltraToolTipInfo29.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 1 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_1, UltraToolTipInfo29)
        Me.CB_META_1.UseVisualStyleBackColor = True
        '
        'CB_META_2
        '
        Me.CB_META_2.iBSMerkmal01 = Nothing
        Me.CB_META_2.iBSMerkmal02 = Nothing
        Me.CB_META_2.Location = New System.Drawing.Point(64, 725)
        Me.CB_META_2.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_2.Name = "CB_META_2"
        Me.CB_META_2.Size = New System.Drawing.Size(45, 25)
        Me.CB_META_2.TabIndex = 868
        Me.CB_META_2.Text = "2"
        UltraToolTipInfo30.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 2 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_2, UltraToolTipInfo30)
        Me.CB_META_2.UseVisualStyleBackColor = True
        '
        'META_KT
        '
        Me.META_KT.AutoSize = False
        Me.META_KT.iBSAutoSelect = True
        Me.META_KT.iBSFNr = 0
        Me.META_KT.iBSMerkmal01 = Nothing
        Me.META_KT.iBSMerkmal02 = Nothing
        Me.META_KT.iBSPruefStatus = Nothing
        Me.META_KT.iBSSMOD_ok = False
        Me.META_KT.Location = New System.Drawing.Point(72, 700)
        Me.META_KT.Margin = New System.Windows.Forms.Padding(4)
        Me.META_KT.MaxLength = 255
        Me.META_KT.Name = "META_KT"
        Me.META_KT.Size = New System.Drawing.Size(304, 25)
        Me.META_KT.TabIndex = 867
        Me.META_KT.WordWrap = False
        '
        'META_ST
        '
        Me.META_ST.AutoSize = False
        Me.META_ST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.META_ST.iBSAutoSelect = True
        Me.META_ST.iBSFNr = 0
        Me.META_ST.iBSMerkmal01 = Nothing
        Me.META_ST.iBSMerkmal02 = Nothing
        Me.META_ST.iBSPruefStatus = Nothing
        Me.META_ST.iBSSMOD_ok = False
        Me.META_ST.Location = New System.Drawing.Point(16, 700)
        Me.META_ST.Margin = New System.Windows.Forms.Padding(4)
        Me.META_ST.MaxLength = 3
        Me.META_ST.Name = "META_ST"
        Me.META_ST.Size = New System.Drawing.Size(56, 25)
        Me.META_ST.TabIndex = 866
        UltraToolTipInfo31.ToolTipText = "Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt."
        Me.UTOOLTIP.SetUltraToolTip(Me.META_ST, UltraToolTipInfo31)
        Me.META_ST.WordWrap = False
        '
        'META_Label
        '
        Me.META_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.META_Label.iBSMerkmal01 = Nothing
        Me.META_Label.iBSMerkmal02 = Nothing
        Me.META_Label.Location = New System.Drawing.Point(16, 676)
        Me.META_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.META_Label.Name = "META_Label"
        Me.META_Label.Size = New System.Drawing.Size(360, 20)
        Me.META_Label.TabIndex = 870
        Me.META_Label.Text = "Metastufe"
        Me.META_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(7, 888)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(391, 25)
        Me.F2.TabIndex = 821
        Me.F2.Text = "F2: Mustererzeugung aus gewählter Ordnungszahl"
        '
        'KABEU111
        '
        Me.UTOOLTIP.ContainingControl = Me
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1350, 953)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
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
        Me.Name = "KABEU111"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABEU111 - Import Excel"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MUSTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EIN_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EIN_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.EXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ITM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ITM.ResumeLayout(False)
        CType(Me.ITM_TIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_ANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_SP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_SP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_ZBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_ZVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ITM_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_Calvavel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Calvavel.ResumeLayout(False)
        CType(Me.Calvavel_AD_WS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calvavel_PR_WS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calvavel_OZ_WS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calvavel_AD_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calvavel_OZ_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Calvavel_PR_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NEU.ResumeLayout(False)
        CType(Me.PABAR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAEX2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PABAR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_LFD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP1_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ZBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ZVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        Me.GB_EIN.PerformLayout()
        CType(Me.H_BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.META_KT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.META_ST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
