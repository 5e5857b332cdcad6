Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm


    'Wichtig: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTK215))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren der Ansätze der letzten gespeicherten Position.", Infragistics.Win.ToolTipImage.Default, "Kopieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus einem Referenzprojekt einen oder alle TL einer Position kopieren.", Infragistics.Win.ToolTipImage.Default, "Kopieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rot=NEP Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mit TL aufsetzen oder zurück zur Positionsverwaltung,", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tsb_LG.ToolTipText = "Aktivieren Geräte."
        Me.tss_LG.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LG.Name = "tss_LG"
        Me.tss_LG.Size = New System.Drawing.Size(6, 27)
        Me.tsb_LM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LM.Image = CType(resources.GetObject("tsb_LM.Image"), System.Drawing.Image)
        Me.tsb_LM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LM.Name = "tsb_LM"
        Me.tsb_LM.Size = New System.Drawing.Size(35, 24)
        Me.tsb_LM.Text = "Ma"
        Me.tsb_LM.ToolTipText = "Aktivieren Material."
        Me.tss_LM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LM.Name = "tss_LM"
        Me.tss_LM.Size = New System.Drawing.Size(6, 27)
        Me.tsb_LT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_LT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_LT.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_LT.Image = CType(resources.GetObject("tsb_LT.Image"), System.Drawing.Image)
        Me.tsb_LT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LT.Name = "tsb_LT"
        Me.tsb_LT.Size = New System.Drawing.Size(30, 24)
        Me.tsb_LT.Text = "TL"
        Me.tsb_LT.ToolTipText = "Aktivieren Stamm-TL."
        Me.tss_LT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_LT.Name = "tss_LT"
        Me.tss_LT.Size = New System.Drawing.Size(6, 27)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SUPOS)
        Me.Panel1.Controls.Add(Me.F1)
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F11)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.F6)
        Me.Panel1.Controls.Add(Me.GB_OZ)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.F3)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1273, 901)
        Me.Panel1.TabIndex = 292
        '
        'SUPOS
        '
        Me.SUPOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUPOS.AutoSize = False
        Me.SUPOS.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUPOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUPOS.iBSMerkmal01 = Nothing
        Me.SUPOS.iBSMerkmal02 = Nothing
        Me.SUPOS.Location = New System.Drawing.Point(60, 872)
        Me.SUPOS.MaxLength = 9
        Me.SUPOS.Name = "SUPOS"
        Me.SUPOS.Size = New System.Drawing.Size(50, 25)
        Me.SUPOS.TabIndex = 825
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.SUPOS, UltraToolTipInfo1)
        Me.SUPOS.Visible = False
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.iBSHilfe_Einsprung = Nothing
        Me.F1.iBSMerkmal01 = Nothing
        Me.F1.iBSMerkmal02 = Nothing
        Me.F1.Location = New System.Drawing.Point(122, 872)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(128, 25)
        Me.F1.TabIndex = 308
        Me.F1.Text = "F1: Wie Vor"
        UltraToolTipInfo2.ToolTipText = "Kopieren der Ansätze der letzten gespeicherten Position."
        UltraToolTipInfo2.ToolTipTitle = "Kopieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo2)
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.iBSHilfe_Einsprung = Nothing
        Me.F2.iBSMerkmal01 = Nothing
        Me.F2.iBSMerkmal02 = Nothing
        Me.F2.Location = New System.Drawing.Point(250, 872)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(128, 25)
        Me.F2.TabIndex = 307
        Me.F2.Text = "F2: <--Referenz"
        UltraToolTipInfo3.ToolTipText = "Aus einem Referenzprojekt einen oder alle TL einer Position kopieren."
        UltraToolTipInfo3.ToolTipTitle = "Kopieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo3)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.BackColor = System.Drawing.SystemColors.Control
        Me.F7.Location = New System.Drawing.Point(890, 872)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(125, 25)
        Me.F7.TabIndex = 306
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo4.ToolTipText = "Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo4)
        Me.F7.UseVisualStyleBackColor = False
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1015, 872)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(125, 25)
        Me.F8.TabIndex = 305
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo5.ToolTipText = "Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo5)
        Me.F8.UseVisualStyleBackColor = False
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(4, 872)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.iBSHilfe_Einsprung = Nothing
        Me.F6.iBSMerkmal01 = Nothing
        Me.F6.iBSMerkmal02 = Nothing
        Me.F6.Location = New System.Drawing.Point(762, 872)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(128, 25)
        Me.F6.TabIndex = 301
        Me.F6.Text = "F6: OZ +"
        '
        'GB_OZ
        '
        Me.GB_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OZ.Controls.Add(Me.B_GRUEN)
        Me.GB_OZ.Controls.Add(Me.B_ROT)
        Me.GB_OZ.Controls.Add(Me.OZ_LVM)
        Me.GB_OZ.Controls.Add(Me.UMPR)
        Me.GB_OZ.Controls.Add(Me.GES_H)
        Me.GB_OZ.Controls.Add(Me.GES_B)
        Me.GB_OZ.Controls.Add(Me.EIN_B)
        Me.GB_OZ.Controls.Add(Me.EIN_H)
        Me.GB_OZ.Controls.Add(Me.OZ_DROZ)
        Me.GB_OZ.Controls.Add(Me.OZ_BEZ)
        Me.GB_OZ.iBSHilfe_Einsprung = Nothing
        Me.GB_OZ.iBSMerkmal01 = Nothing
        Me.GB_OZ.iBSMerkmal02 = Nothing
        Me.GB_OZ.Location = New System.Drawing.Point(4, 43)
        Me.GB_OZ.Name = "GB_OZ"
        Me.GB_OZ.Size = New System.Drawing.Size(1267, 40)
        Me.GB_OZ.TabIndex = 290
        '
        'B_GRUEN
        '
        Me.B_GRUEN.Image = CType(resources.GetObject("B_GRUEN.Image"), System.Drawing.Image)
        Me.B_GRUEN.Location = New System.Drawing.Point(290, 7)
        Me.B_GRUEN.Name = "B_GRUEN"
        Me.B_GRUEN.Size = New System.Drawing.Size(27, 25)
        Me.B_GRUEN.TabIndex = 885
        Me.B_GRUEN.UseVisualStyleBackColor = True
        '
        'B_ROT
        '
        Me.B_ROT.Image = CType(resources.GetObject("B_ROT.Image"), System.Drawing.Image)
        Me.B_ROT.Location = New System.Drawing.Point(290, 7)
        Me.B_ROT.Name = "B_ROT"
        Me.B_ROT.Size = New System.Drawing.Size(27, 25)
        Me.B_ROT.TabIndex = 884
        UltraToolTipInfo6.ToolTipText = "Rot=NEP Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ROT, UltraToolTipInfo6)
        Me.B_ROT.UseVisualStyleBackColor = True
        '
        'OZ_LVM
        '
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance5.TextHAlignAsString = "Right"
        Me.OZ_LVM.Appearance = Appearance5
        Me.OZ_LVM.AutoSize = False
        Me.OZ_LVM.BackColor = System.Drawing.Color.White
        Me.OZ_LVM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_LVM.iBSAutoSelect = False
        Me.OZ_LVM.iBSFNr = 0
        Me.OZ_LVM.iBSMerkmal01 = Nothing
        Me.OZ_LVM.iBSMerkmal02 = Nothing
        Me.OZ_LVM.iBSPruefStatus = Nothing
        Me.OZ_LVM.iBSSMOD_ok = False
        Me.OZ_LVM.Location = New System.Drawing.Point(148, 7)
        Me.OZ_LVM.Name = "OZ_LVM"
        Me.OZ_LVM.ReadOnly = True
        Me.OZ_LVM.Size = New System.Drawing.Size(142, 25)
        Me.OZ_LVM.TabIndex = 291
        '
        'OZ_BEZ
        '
        Me.OZ_BEZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OZ_BEZ.AutoSize = False
        Me.OZ_BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_BEZ.iBSAutoSelect = False
        Me.OZ_BEZ.iBSFNr = 0
        Me.OZ_BEZ.iBSMerkmal01 = Nothing
        Me.OZ_BEZ.iBSMerkmal02 = Nothing
        Me.OZ_BEZ.iBSPruefStatus = Nothing
        Me.OZ_BEZ.iBSSMOD_ok = False
        Me.OZ_BEZ.Location = New System.Drawing.Point(317, 7)
        Me.OZ_BEZ.MaxLength = 510
        Me.OZ_BEZ.Name = "OZ_BEZ"
        Me.OZ_BEZ.Size = New System.Drawing.Size(470, 25)
        Me.OZ_BEZ.TabIndex = 2
        Me.OZ_BEZ.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.iBSHilfe_Einsprung = Nothing
        Me.F5.iBSMerkmal01 = Nothing
        Me.F5.iBSMerkmal02 = Nothing
        Me.F5.Location = New System.Drawing.Point(634, 872)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(128, 25)
        Me.F5.TabIndex = 300
        Me.F5.Text = "F5: OZ -"
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_B)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_H)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PO)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PZ)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PM)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(4, 3)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1267, 40)
        Me.GB_PROJEKT.TabIndex = 289
        '
        'F4
        '
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.iBSHilfe_Einsprung = Nothing
        Me.F4.iBSMerkmal01 = Nothing
        Me.F4.iBSMerkmal02 = Nothing
        Me.F4.Location = New System.Drawing.Point(506, 872)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(128, 25)
        Me.F4.TabIndex = 299
        Me.F4.Text = "F4: TL Eingabe"
        UltraToolTipInfo7.ToolTipText = "Mit TL aufsetzen oder zurück zur Positionsverwaltung,"
        Me.UTOOLTIP.SetUltraToolTip(Me.F4, UltraToolTipInfo7)
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(4, 81)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HLI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HRE)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_STAMM)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1267, 787)
        Me.SPLITTER_VER.SplitterDistance = 912
        Me.SPLITTER_VER.TabIndex = 286
        '
        'SPLITTER_HLI
        '
        Me.SPLITTER_HLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HLI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HLI.Location = New System.Drawing.Point(2, 2)
        Me.SPLITTER_HLI.Name = "SPLITTER_HLI"
        Me.SPLITTER_HLI.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HLI.Panel1
        '
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.FIANZ)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.KAANZ)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.Panel_EKT)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.DRANZ_PANEL)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.TLEIN)
        '
        'SPLITTER_HLI.Panel2
        '
        Me.SPLITTER_HLI.Panel2.Controls.Add(Me.SPLITTER_VLI)
        Me.SPLITTER_HLI.Size = New System.Drawing.Size(907, 780)
        Me.SPLITTER_HLI.SplitterDistance = 413
        Me.SPLITTER_HLI.TabIndex = 0
        '
        'FIANZ
        '
        Me.FIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FIANZ.DisplayLayout.Appearance = Appearance9
        Me.FIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.GroupByBox.Appearance = Appearance12
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.FIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.FIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FIANZ.DisplayLayout.Override.CellAppearance = Appearance7
        Me.FIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance14.BackColor = System.Drawing.SystemColors.Control
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance14
        Appearance15.TextHAlignAsString = "Left"
        Me.FIANZ.DisplayLayout.Override.HeaderAppearance = Appearance15
        Me.FIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Me.FIANZ.DisplayLayout.Override.RowAppearance = Appearance16
        Me.FIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance17
        Me.FIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FIANZ.iBSHilfe_Einsprung = Nothing
        Me.FIANZ.iBSMerkmal01 = Nothing
        Me.FIANZ.iBSMerkmal02 = Nothing
        Me.FIANZ.Location = New System.Drawing.Point(643, 273)
        Me.FIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FIANZ.Name = "FIANZ"
        Me.FIANZ.Size = New System.Drawing.Size(203, 127)
        Me.FIANZ.TabIndex = 503
        Me.FIANZ.Visible = False
        '
        'KAANZ
        '
        Me.KAANZ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.KAANZ.Controls.Add(Me.KAANZ_SUM)
        Me.KAANZ.Controls.Add(Me.IBSLabel5)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU2)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU3)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU4)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU5)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU9)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU8)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU7)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU6)
        Me.KAANZ.Controls.Add(Me.KAANZ_ST1)
        Me.KAANZ.Controls.Add(Me.KAANZ_SU1)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA9)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA3)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA4)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA5)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA6)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA7)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA8)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA2)
        Me.KAANZ.Controls.Add(Me.KAANZ_KA1)
        Me.KAANZ.Location = New System.Drawing.Point(193, 42)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(356, 319)
        Me.KAANZ.TabIndex = 312
        '
        'KAANZ_SUM
        '
        Me.KAANZ_SUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KAANZ_SUM.iBSMerkmal01 = Nothing
        Me.KAANZ_SUM.iBSMerkmal02 = Nothing
        Me.KAANZ_SUM.Location = New System.Drawing.Point(128, 255)
        Me.KAANZ_SUM.Name = "KAANZ_SUM"
        Me.KAANZ_SUM.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SUM.TabIndex = 896
        Me.KAANZ_SUM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IBSLabel5
        '
        Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(20, 255)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(100, 26)
        Me.IBSLabel5.TabIndex = 895
        Me.IBSLabel5.Text = "Gesamt"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_SU2
        '
        Me.KAANZ_SU2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU2.iBSMerkmal01 = Nothing
        Me.KAANZ_SU2.iBSMerkmal02 = Nothing
        Me.KAANZ_SU2.Location = New System.Drawing.Point(128, 32)
        Me.KAANZ_SU2.Name = "KAANZ_SU2"
        Me.KAANZ_SU2.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU2.TabIndex = 894
        Me.KAANZ_SU2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU3
        '
        Me.KAANZ_SU3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU3.iBSMerkmal01 = Nothing
        Me.KAANZ_SU3.iBSMerkmal02 = Nothing
        Me.KAANZ_SU3.Location = New System.Drawing.Point(128, 58)
        Me.KAANZ_SU3.Name = "KAANZ_SU3"
        Me.KAANZ_SU3.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU3.TabIndex = 893
        Me.KAANZ_SU3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU4
        '
        Me.KAANZ_SU4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU4.iBSMerkmal01 = Nothing
        Me.KAANZ_SU4.iBSMerkmal02 = Nothing
        Me.KAANZ_SU4.Location = New System.Drawing.Point(128, 84)
        Me.KAANZ_SU4.Name = "KAANZ_SU4"
        Me.KAANZ_SU4.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU4.TabIndex = 892
        Me.KAANZ_SU4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU5
        '
        Me.KAANZ_SU5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU5.iBSMerkmal01 = Nothing
        Me.KAANZ_SU5.iBSMerkmal02 = Nothing
        Me.KAANZ_SU5.Location = New System.Drawing.Point(128, 110)
        Me.KAANZ_SU5.Name = "KAANZ_SU5"
        Me.KAANZ_SU5.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU5.TabIndex = 891
        Me.KAANZ_SU5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU9
        '
        Me.KAANZ_SU9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU9.iBSMerkmal01 = Nothing
        Me.KAANZ_SU9.iBSMerkmal02 = Nothing
        Me.KAANZ_SU9.Location = New System.Drawing.Point(128, 214)
        Me.KAANZ_SU9.Name = "KAANZ_SU9"
        Me.KAANZ_SU9.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU9.TabIndex = 890
        Me.KAANZ_SU9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU8
        '
        Me.KAANZ_SU8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU8.iBSMerkmal01 = Nothing
        Me.KAANZ_SU8.iBSMerkmal02 = Nothing
        Me.KAANZ_SU8.Location = New System.Drawing.Point(128, 188)
        Me.KAANZ_SU8.Name = "KAANZ_SU8"
        Me.KAANZ_SU8.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU8.TabIndex = 889
        Me.KAANZ_SU8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU7
        '
        Me.KAANZ_SU7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU7.iBSMerkmal01 = Nothing
        Me.KAANZ_SU7.iBSMerkmal02 = Nothing
        Me.KAANZ_SU7.Location = New System.Drawing.Point(128, 162)
        Me.KAANZ_SU7.Name = "KAANZ_SU7"
        Me.KAANZ_SU7.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU7.TabIndex = 888
        Me.KAANZ_SU7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU6
        '
        Me.KAANZ_SU6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU6.iBSMerkmal01 = Nothing
        Me.KAANZ_SU6.iBSMerkmal02 = Nothing
        Me.KAANZ_SU6.Location = New System.Drawing.Point(128, 136)
        Me.KAANZ_SU6.Name = "KAANZ_SU6"
        Me.KAANZ_SU6.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU6.TabIndex = 887
        Me.KAANZ_SU6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_ST1
        '
        Me.KAANZ_ST1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_ST1.iBSMerkmal01 = Nothing
        Me.KAANZ_ST1.iBSMerkmal02 = Nothing
        Me.KAANZ_ST1.Location = New System.Drawing.Point(228, 6)
        Me.KAANZ_ST1.Name = "KAANZ_ST1"
        Me.KAANZ_ST1.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_ST1.TabIndex = 886
        Me.KAANZ_ST1.Text = "Std"
        Me.KAANZ_ST1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_SU1
        '
        Me.KAANZ_SU1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KAANZ_SU1.iBSMerkmal01 = Nothing
        Me.KAANZ_SU1.iBSMerkmal02 = Nothing
        Me.KAANZ_SU1.Location = New System.Drawing.Point(128, 6)
        Me.KAANZ_SU1.Name = "KAANZ_SU1"
        Me.KAANZ_SU1.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SU1.TabIndex = 885
        Me.KAANZ_SU1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_KA9
        '
        Me.KAANZ_KA9.iBSMerkmal01 = Nothing
        Me.KAANZ_KA9.iBSMerkmal02 = Nothing
        Me.KAANZ_KA9.Location = New System.Drawing.Point(20, 214)
        Me.KAANZ_KA9.Name = "KAANZ_KA9"
        Me.KAANZ_KA9.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA9.TabIndex = 884
        Me.KAANZ_KA9.Text = "Nicht belegt"
        Me.KAANZ_KA9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA3
        '
        Me.KAANZ_KA3.iBSMerkmal01 = Nothing
        Me.KAANZ_KA3.iBSMerkmal02 = Nothing
        Me.KAANZ_KA3.Location = New System.Drawing.Point(20, 58)
        Me.KAANZ_KA3.Name = "KAANZ_KA3"
        Me.KAANZ_KA3.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA3.TabIndex = 883
        Me.KAANZ_KA3.Text = "Nicht belegt"
        Me.KAANZ_KA3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA4
        '
        Me.KAANZ_KA4.iBSMerkmal01 = Nothing
        Me.KAANZ_KA4.iBSMerkmal02 = Nothing
        Me.KAANZ_KA4.Location = New System.Drawing.Point(20, 84)
        Me.KAANZ_KA4.Name = "KAANZ_KA4"
        Me.KAANZ_KA4.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA4.TabIndex = 882
        Me.KAANZ_KA4.Text = "Nicht belegt"
        Me.KAANZ_KA4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA5
        '
        Me.KAANZ_KA5.iBSMerkmal01 = Nothing
        Me.KAANZ_KA5.iBSMerkmal02 = Nothing
        Me.KAANZ_KA5.Location = New System.Drawing.Point(20, 110)
        Me.KAANZ_KA5.Name = "KAANZ_KA5"
        Me.KAANZ_KA5.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA5.TabIndex = 881
        Me.KAANZ_KA5.Text = "Nicht belegt"
        Me.KAANZ_KA5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA6
        '
        Me.KAANZ_KA6.iBSMerkmal01 = Nothing
        Me.KAANZ_KA6.iBSMerkmal02 = Nothing
        Me.KAANZ_KA6.Location = New System.Drawing.Point(20, 136)
        Me.KAANZ_KA6.Name = "KAANZ_KA6"
        Me.KAANZ_KA6.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA6.TabIndex = 880
        Me.KAANZ_KA6.Text = "Nicht belegt"
        Me.KAANZ_KA6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA7
        '
        Me.KAANZ_KA7.iBSMerkmal01 = Nothing
        Me.KAANZ_KA7.iBSMerkmal02 = Nothing
        Me.KAANZ_KA7.Location = New System.Drawing.Point(20, 162)
        Me.KAANZ_KA7.Name = "KAANZ_KA7"
        Me.KAANZ_KA7.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA7.TabIndex = 879
        Me.KAANZ_KA7.Text = "Nicht belegt"
        Me.KAANZ_KA7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA8
        '
        Me.KAANZ_KA8.iBSMerkmal01 = Nothing
        Me.KAANZ_KA8.iBSMerkmal02 = Nothing
        Me.KAANZ_KA8.Location = New System.Drawing.Point(20, 188)
        Me.KAANZ_KA8.Name = "KAANZ_KA8"
        Me.KAANZ_KA8.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA8.TabIndex = 878
        Me.KAANZ_KA8.Text = "Nicht belegt"
        Me.KAANZ_KA8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA2
        '
        Me.KAANZ_KA2.iBSMerkmal01 = Nothing
        Me.KAANZ_KA2.iBSMerkmal02 = Nothing
        Me.KAANZ_KA2.Location = New System.Drawing.Point(20, 32)
        Me.KAANZ_KA2.Name = "KAANZ_KA2"
        Me.KAANZ_KA2.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA2.TabIndex = 876
        Me.KAANZ_KA2.Text = "Nicht belegt"
        Me.KAANZ_KA2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_KA1
        '
        Me.KAANZ_KA1.iBSMerkmal01 = Nothing
        Me.KAANZ_KA1.iBSMerkmal02 = Nothing
        Me.KAANZ_KA1.Location = New System.Drawing.Point(20, 6)
        Me.KAANZ_KA1.Name = "KAANZ_KA1"
        Me.KAANZ_KA1.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_KA1.TabIndex = 875
        Me.KAANZ_KA1.Text = "Nicht belegt"
        Me.KAANZ_KA1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel_EKT
        '
        Me.Panel_EKT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_EKT.Controls.Add(Me.SPLITTER_EKT)
        Me.Panel_EKT.Location = New System.Drawing.Point(142, 59)
        Me.Panel_EKT.Name = "Panel_EKT"
        Me.Panel_EKT.Size = New System.Drawing.Size(625, 209)
        Me.Panel_EKT.TabIndex = 311
        '
        'SPLITTER_EKT
        '
        Me.SPLITTER_EKT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_EKT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_EKT.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_EKT.Name = "SPLITTER_EKT"
        '
        'SPLITTER_EKT.Panel1
        '
        Me.SPLITTER_EKT.Panel1.Controls.Add(Me.TLEKT)
        Me.SPLITTER_EKT.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SPLITTER_EKT.Panel2
        '
        Me.SPLITTER_EKT.Panel2.Controls.Add(Me.EKTTL)
        Me.SPLITTER_EKT.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SPLITTER_EKT.Size = New System.Drawing.Size(622, 206)
        Me.SPLITTER_EKT.SplitterDistance = 311
        Me.SPLITTER_EKT.TabIndex = 311
        '
        'TLEKT
        '
        Me.TLEKT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TLEKT.DisplayLayout.Appearance = Appearance18
        Me.TLEKT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TLEKT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.GroupByBox.Appearance = Appearance19
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance20
        Me.TLEKT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance21.BackColor2 = System.Drawing.SystemColors.Control
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.PromptAppearance = Appearance21
        Me.TLEKT.DisplayLayout.MaxColScrollRegions = 1
        Me.TLEKT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TLEKT.DisplayLayout.Override.ActiveCellAppearance = Appearance22
        Appearance23.BackColor = System.Drawing.SystemColors.Highlight
        Appearance23.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TLEKT.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.TLEKT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TLEKT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.CardAreaAppearance = Appearance24
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Appearance25.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TLEKT.DisplayLayout.Override.CellAppearance = Appearance25
        Me.TLEKT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TLEKT.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance27.TextHAlignAsString = "Left"
        Me.TLEKT.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.TLEKT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TLEKT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Me.TLEKT.DisplayLayout.Override.RowAppearance = Appearance28
        Me.TLEKT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TLEKT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance29
        Me.TLEKT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TLEKT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TLEKT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TLEKT.iBSHilfe_Einsprung = Nothing
        Me.TLEKT.iBSMerkmal01 = Nothing
        Me.TLEKT.iBSMerkmal02 = Nothing
        Me.TLEKT.Location = New System.Drawing.Point(0, 0)
        Me.TLEKT.Name = "TLEKT"
        Me.TLEKT.Size = New System.Drawing.Size(311, 206)
        Me.TLEKT.TabIndex = 309
        '
        'EKTTL
        '
        Me.EKTTL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EKTTL.DisplayLayout.Appearance = Appearance30
        Me.EKTTL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EKTTL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance31.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.BorderColor = System.Drawing.SystemColors.Window
        Me.EKTTL.DisplayLayout.GroupByBox.Appearance = Appearance31
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKTTL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance32
        Me.EKTTL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance33.BackColor2 = System.Drawing.SystemColors.Control
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKTTL.DisplayLayout.GroupByBox.PromptAppearance = Appearance33
        Me.EKTTL.DisplayLayout.MaxColScrollRegions = 1
        Me.EKTTL.DisplayLayout.MaxRowScrollRegions = 1
    End Sub

End Class
