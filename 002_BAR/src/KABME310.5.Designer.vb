Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance182 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance183 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance184 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance185 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance186 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance187 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance188 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance189 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance190 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance191 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance192 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance193 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance194 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance195 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance196 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance197 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance212 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance213 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance214 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance215 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'RBANZ
        '
        Me.RBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Appearance161.BorderColor = System.Drawing.Color.Silver
        Me.RBANZ.DisplayLayout.Override.RowAppearance = Appearance161
        Me.RBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance162.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance162
        Me.RBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.RBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RBANZ.iBSHilfe_Einsprung = Nothing
        Me.RBANZ.iBSMerkmal01 = Nothing
        Me.RBANZ.iBSMerkmal02 = Nothing
        Me.RBANZ.Location = New System.Drawing.Point(529, 347)
        Me.RBANZ.Name = "RBANZ"
        Me.RBANZ.Size = New System.Drawing.Size(67, 145)
        Me.RBANZ.TabIndex = 820
        Me.RBANZ.Visible = False
        '
        'KURZ1
        '
        Appearance163.ForeColor = System.Drawing.Color.Blue
        Me.KURZ1.Appearance = Appearance163
        Me.KURZ1.AutoSize = False
        Me.KURZ1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ1.iBSAutoSelect = False
        Me.KURZ1.iBSFNr = 0
        Me.KURZ1.iBSMerkmal01 = Nothing
        Me.KURZ1.iBSMerkmal02 = Nothing
        Me.KURZ1.iBSPruefStatus = Nothing
        Me.KURZ1.iBSSMOD_ok = False
        Me.KURZ1.Location = New System.Drawing.Point(8, 55)
        Me.KURZ1.MaxLength = 255
        Me.KURZ1.Name = "KURZ1"
        Me.KURZ1.Size = New System.Drawing.Size(230, 25)
        Me.KURZ1.TabIndex = 916
        '
        'B_FNR
        '
        Appearance164.TextHAlignAsString = "Center"
        Me.B_FNR.Appearance = Appearance164
        Me.B_FNR.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.B_FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_FNR.Location = New System.Drawing.Point(242, 55)
        Me.B_FNR.Name = "B_FNR"
        Me.B_FNR.Size = New System.Drawing.Size(40, 25)
        Me.B_FNR.TabIndex = 915
        Me.B_FNR.TabStop = False
        Me.B_FNR.Text = "Fnr."
        Me.B_FNR.Visible = False
        '
        'LB_Formel
        '
        Me.LB_Formel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_Formel.ForeColor = System.Drawing.Color.Blue
        Me.LB_Formel.iBSMerkmal01 = Nothing
        Me.LB_Formel.iBSMerkmal02 = Nothing
        Me.LB_Formel.Location = New System.Drawing.Point(659, 179)
        Me.LB_Formel.Name = "LB_Formel"
        Me.LB_Formel.Size = New System.Drawing.Size(76, 25)
        Me.LB_Formel.TabIndex = 914
        Me.LB_Formel.Text = "Formelname"
        Me.LB_Formel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BLATT_T01
        '
        Me.BLATT_T01.AutoSize = False
        Me.BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT_T01.iBSAutoSelect = True
        Me.BLATT_T01.iBSFNr = 0
        Me.BLATT_T01.iBSMerkmal01 = Nothing
        Me.BLATT_T01.iBSMerkmal02 = Nothing
        Me.BLATT_T01.iBSPruefStatus = Nothing
        Me.BLATT_T01.iBSSMOD_ok = False
        Me.BLATT_T01.Location = New System.Drawing.Point(574, 179)
        Me.BLATT_T01.Margin = New System.Windows.Forms.Padding(4)
        Me.BLATT_T01.MaxLength = 55
        Me.BLATT_T01.Name = "BLATT_T01"
        Me.BLATT_T01.Size = New System.Drawing.Size(80, 25)
        Me.BLATT_T01.TabIndex = 913
        Me.BLATT_T01.Visible = False
        '
        'B_GS_MENGE
        '
        Appearance165.TextHAlignAsString = "Center"
        Me.B_GS_MENGE.Appearance = Appearance165
        Me.B_GS_MENGE.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.B_GS_MENGE.Location = New System.Drawing.Point(565, 5)
        Me.B_GS_MENGE.Name = "B_GS_MENGE"
        Me.B_GS_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.B_GS_MENGE.TabIndex = 905
        Me.B_GS_MENGE.TabStop = False
        Me.B_GS_MENGE.Text = "Gesamtmenge"
        '
        'B_LV_MENGE
        '
        Appearance166.TextHAlignAsString = "Center"
        Me.B_LV_MENGE.Appearance = Appearance166
        Me.B_LV_MENGE.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.B_LV_MENGE.Location = New System.Drawing.Point(685, 5)
        Me.B_LV_MENGE.Name = "B_LV_MENGE"
        Me.B_LV_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.B_LV_MENGE.TabIndex = 903
        Me.B_LV_MENGE.TabStop = False
        Me.B_LV_MENGE.Text = "LV Menge"
        '
        'FOR_AUF
        '
        Appearance167.TextHAlignAsString = "Left"
        Me.FOR_AUF.Appearance = Appearance167
        Me.FOR_AUF.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.FOR_AUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FOR_AUF.Location = New System.Drawing.Point(329, 55)
        Me.FOR_AUF.Name = "FOR_AUF"
        Me.FOR_AUF.Size = New System.Drawing.Size(40, 25)
        Me.FOR_AUF.TabIndex = 899
        Me.FOR_AUF.TabStop = False
        Me.FOR_AUF.Visible = False
        '
        'E05
        '
        Me.E05.AutoSize = False
        Me.E05.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E05.Location = New System.Drawing.Point(408, 177)
        Me.E05.Name = "E05"
        Me.E05.Size = New System.Drawing.Size(80, 25)
        Me.E05.TabIndex = 38
        Me.E05.WordWrap = False
        '
        'E04
        '
        Me.E04.AutoSize = False
        Me.E04.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E04.Location = New System.Drawing.Point(308, 177)
        Me.E04.Name = "E04"
        Me.E04.Size = New System.Drawing.Size(80, 25)
        Me.E04.TabIndex = 36
        Me.E04.WordWrap = False
        '
        'E03
        '
        Me.E03.AutoSize = False
        Me.E03.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E03.Location = New System.Drawing.Point(208, 177)
        Me.E03.Name = "E03"
        Me.E03.Size = New System.Drawing.Size(80, 25)
        Me.E03.TabIndex = 34
        Me.E03.WordWrap = False
        '
        'E02
        '
        Me.E02.AutoSize = False
        Me.E02.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E02.Location = New System.Drawing.Point(108, 177)
        Me.E02.Name = "E02"
        Me.E02.Size = New System.Drawing.Size(80, 25)
        Me.E02.TabIndex = 32
        Me.E02.WordWrap = False
        '
        'E01
        '
        Me.E01.AutoSize = False
        Me.E01.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.E01.Location = New System.Drawing.Point(8, 177)
        Me.E01.Name = "E01"
        Me.E01.Size = New System.Drawing.Size(80, 25)
        Me.E01.TabIndex = 30
        Me.E01.WordWrap = False
        '
        'B_OZ
        '
        Appearance168.TextHAlignAsString = "Center"
        Me.B_OZ.Appearance = Appearance168
        Me.B_OZ.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.B_OZ.Location = New System.Drawing.Point(8, 5)
        Me.B_OZ.Name = "B_OZ"
        Me.B_OZ.Size = New System.Drawing.Size(320, 25)
        Me.B_OZ.TabIndex = 882
        Me.B_OZ.TabStop = False
        Me.B_OZ.Text = "Ordnungszahl"
        '
        'LB_Umsatz
        '
        Me.LB_Umsatz.iBSMerkmal01 = Nothing
        Me.LB_Umsatz.iBSMerkmal02 = Nothing
        Me.LB_Umsatz.Location = New System.Drawing.Point(368, 55)
        Me.LB_Umsatz.Name = "LB_Umsatz"
        Me.LB_Umsatz.Size = New System.Drawing.Size(77, 25)
        Me.LB_Umsatz.TabIndex = 876
        Me.LB_Umsatz.Text = "EP € x"
        Me.LB_Umsatz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GS_MENGE
        '
        Appearance169.TextHAlignAsString = "Right"
        Me.GS_MENGE.Appearance = Appearance169
        Me.GS_MENGE.AutoSize = False
        Me.GS_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GS_MENGE.Location = New System.Drawing.Point(565, 30)
        Me.GS_MENGE.Name = "GS_MENGE"
        Me.GS_MENGE.ReadOnly = True
        Me.GS_MENGE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GS_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.GS_MENGE.TabIndex = 872
        Me.GS_MENGE.WordWrap = False
        '
        'LV_MENGE
        '
        Appearance170.TextHAlignAsString = "Right"
        Me.LV_MENGE.Appearance = Appearance170
        Me.LV_MENGE.AutoSize = False
        Me.LV_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV_MENGE.Location = New System.Drawing.Point(685, 30)
        Me.LV_MENGE.Name = "LV_MENGE"
        Me.LV_MENGE.ReadOnly = True
        Me.LV_MENGE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LV_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.LV_MENGE.TabIndex = 870
        Me.LV_MENGE.WordWrap = False
        '
        'FAKTOR
        '
        Appearance171.TextHAlignAsString = "Right"
        Me.FAKTOR.Appearance = Appearance171
        Me.FAKTOR.AutoSize = False
        Me.FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FAKTOR.iBSAutoSelect = True
        Me.FAKTOR.iBSFNr = 0
        Me.FAKTOR.iBSMerkmal01 = Nothing
        Me.FAKTOR.iBSMerkmal02 = Nothing
        Me.FAKTOR.iBSPruefStatus = Nothing
        Me.FAKTOR.iBSSMOD_ok = False
        Me.FAKTOR.Location = New System.Drawing.Point(208, 127)
        Me.FAKTOR.Margin = New System.Windows.Forms.Padding(4)
        Me.FAKTOR.MaxLength = 8
        Me.FAKTOR.Name = "FAKTOR"
        Me.FAKTOR.Size = New System.Drawing.Size(80, 25)
        Me.FAKTOR.TabIndex = 22
        Me.FAKTOR.WordWrap = False
        '
        'ADRESSE
        '
        Me.ADRESSE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ADRESSE.AutoSize = False
        Me.ADRESSE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADRESSE.iBSAutoSelect = True
        Me.ADRESSE.iBSFNr = 0
        Me.ADRESSE.iBSMerkmal01 = Nothing
        Me.ADRESSE.iBSMerkmal02 = Nothing
        Me.ADRESSE.iBSPruefStatus = Nothing
        Me.ADRESSE.iBSSMOD_ok = False
        Me.ADRESSE.Location = New System.Drawing.Point(656, 127)
        Me.ADRESSE.Margin = New System.Windows.Forms.Padding(4)
        Me.ADRESSE.MaxLength = 6
        Me.ADRESSE.Name = "ADRESSE"
        Me.ADRESSE.Size = New System.Drawing.Size(80, 25)
        Me.ADRESSE.TabIndex = 26
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSAutoSelect = False
        Me.H_ME.iBSFNr = 0
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.iBSPruefStatus = Nothing
        Me.H_ME.iBSSMOD_ok = False
        Me.H_ME.Location = New System.Drawing.Point(368, 30)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.ReadOnly = True
        Me.H_ME.Size = New System.Drawing.Size(77, 25)
        Me.H_ME.TabIndex = 853
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(726, 3)
        Me.GroupBox1.TabIndex = 852
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(726, 3)
        Me.GroupBox2.TabIndex = 852
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'H_POS
        '
        Me.H_POS.AcceptsReturn = True
        Me.H_POS.AutoSize = False
        Me.H_POS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_POS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_POS.iBSAutoSelect = False
        Me.H_POS.iBSFNr = 0
        Me.H_POS.iBSMerkmal01 = Nothing
        Me.H_POS.iBSMerkmal02 = Nothing
        Me.H_POS.iBSPruefStatus = Nothing
        Me.H_POS.iBSSMOD_ok = False
        Me.H_POS.Location = New System.Drawing.Point(208, 30)
        Me.H_POS.MaxLength = 8
        Me.H_POS.Name = "H_POS"
        Me.H_POS.Size = New System.Drawing.Size(120, 25)
        Me.H_POS.TabIndex = 15
        '
        'H_IND
        '
        Me.H_IND.AcceptsReturn = True
        Me.H_IND.AutoSize = False
        Me.H_IND.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_IND.iBSAutoSelect = False
        Me.H_IND.iBSFNr = 0
        Me.H_IND.iBSMerkmal01 = Nothing
        Me.H_IND.iBSMerkmal02 = Nothing
        Me.H_IND.iBSPruefStatus = Nothing
        Me.H_IND.iBSSMOD_ok = False
        Me.H_IND.Location = New System.Drawing.Point(328, 30)
        Me.H_IND.MaxLength = 3
        Me.H_IND.Name = "H_IND"
        Me.H_IND.Size = New System.Drawing.Size(40, 25)
        Me.H_IND.TabIndex = 16
        '
        'H_ST1
        '
        Me.H_ST1.AutoSize = False
        Me.H_ST1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST1.iBSAutoSelect = False
        Me.H_ST1.iBSFNr = 0
        Me.H_ST1.iBSMerkmal01 = Nothing
        Me.H_ST1.iBSMerkmal02 = Nothing
        Me.H_ST1.iBSPruefStatus = Nothing
        Me.H_ST1.iBSSMOD_ok = False
        Me.H_ST1.Location = New System.Drawing.Point(168, 30)
        Me.H_ST1.MaxLength = 3
        Me.H_ST1.Name = "H_ST1"
        Me.H_ST1.Size = New System.Drawing.Size(40, 25)
        Me.H_ST1.TabIndex = 14
        '
        'H_ST2
        '
        Me.H_ST2.AutoSize = False
        Me.H_ST2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST2.iBSAutoSelect = False
        Me.H_ST2.iBSFNr = 0
        Me.H_ST2.iBSMerkmal01 = Nothing
        Me.H_ST2.iBSMerkmal02 = Nothing
        Me.H_ST2.iBSPruefStatus = Nothing
        Me.H_ST2.iBSSMOD_ok = False
        Me.H_ST2.Location = New System.Drawing.Point(128, 30)
        Me.H_ST2.MaxLength = 3
        Me.H_ST2.Name = "H_ST2"
        Me.H_ST2.Size = New System.Drawing.Size(40, 25)
        Me.H_ST2.TabIndex = 13
        '
        'H_ST3
        '
        Me.H_ST3.AutoSize = False
        Me.H_ST3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST3.iBSAutoSelect = False
        Me.H_ST3.iBSFNr = 0
        Me.H_ST3.iBSMerkmal01 = Nothing
        Me.H_ST3.iBSMerkmal02 = Nothing
        Me.H_ST3.iBSPruefStatus = Nothing
        Me.H_ST3.iBSSMOD_ok = False
        Me.H_ST3.Location = New System.Drawing.Point(88, 30)
        Me.H_ST3.MaxLength = 3
        Me.H_ST3.Name = "H_ST3"
        Me.H_ST3.Size = New System.Drawing.Size(40, 25)
        Me.H_ST3.TabIndex = 12
        '
        'H_ST4
        '
        Me.H_ST4.AutoSize = False
        Me.H_ST4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST4.iBSAutoSelect = False
        Me.H_ST4.iBSFNr = 0
        Me.H_ST4.iBSMerkmal01 = Nothing
        Me.H_ST4.iBSMerkmal02 = Nothing
        Me.H_ST4.iBSPruefStatus = Nothing
        Me.H_ST4.iBSSMOD_ok = False
        Me.H_ST4.Location = New System.Drawing.Point(48, 30)
        Me.H_ST4.MaxLength = 3
        Me.H_ST4.Name = "H_ST4"
        Me.H_ST4.Size = New System.Drawing.Size(40, 25)
        Me.H_ST4.TabIndex = 11
        '
        'H_ST5
        '
        Me.H_ST5.AutoSize = False
        Me.H_ST5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST5.iBSAutoSelect = False
        Me.H_ST5.iBSFNr = 0
        Me.H_ST5.iBSMerkmal01 = Nothing
        Me.H_ST5.iBSMerkmal02 = Nothing
        Me.H_ST5.iBSPruefStatus = Nothing
        Me.H_ST5.iBSSMOD_ok = False
        Me.H_ST5.Location = New System.Drawing.Point(8, 30)
        Me.H_ST5.MaxLength = 3
        Me.H_ST5.Name = "H_ST5"
        Me.H_ST5.Size = New System.Drawing.Size(40, 25)
        Me.H_ST5.TabIndex = 10
        '
        'SPLITTER_HRE
        '
        Me.SPLITTER_HRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HRE.Panel1
        '
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.BLANZ)
        '
        'SPLITTER_HRE.Panel2
        '
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.BSANZ)
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.ADANZ)
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.BPANZ)
        Me.SPLITTER_HRE.Size = New System.Drawing.Size(97, 813)
        Me.SPLITTER_HRE.SplitterDistance = 410
        Me.SPLITTER_HRE.TabIndex = 1
        Me.SPLITTER_HRE.TabStop = False
        '
        'BLANZ
        '
        Appearance172.BackColor = System.Drawing.SystemColors.Window
        Appearance172.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = Appearance172
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance173.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance173.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance173.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance173.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = Appearance173
        Appearance174.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance174
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance175.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance175.BackColor2 = System.Drawing.SystemColors.Control
        Appearance175.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance175.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance175
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance176.BackColor = System.Drawing.SystemColors.Window
        Appearance176.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance176
        Appearance177.BackColor = System.Drawing.SystemColors.Highlight
        Appearance177.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance177
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance178.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance178
        Appearance179.BorderColor = System.Drawing.Color.Silver
        Appearance179.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = Appearance179
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance180.BackColor = System.Drawing.SystemColors.Control
        Appearance180.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance180.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance180.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance180.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance180
        Appearance181.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = Appearance181
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance182.BackColor = System.Drawing.SystemColors.Window
        Appearance182.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = Appearance182
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance183.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance183
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(0, 0)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(67, 223)
        Me.BLANZ.TabIndex = 819
        Me.BLANZ.Visible = False
        '
        'BSANZ
        '
        Appearance184.BackColor = System.Drawing.SystemColors.Window
        Appearance184.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BSANZ.DisplayLayout.Appearance = Appearance184
        Me.BSANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BSANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance185.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance185.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance185.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance185.BorderColor = System.Drawing.SystemColors.Window
        Me.BSANZ.DisplayLayout.GroupByBox.Appearance = Appearance185
        Appearance186.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BSANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance186
        Me.BSANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance187.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance187.BackColor2 = System.Drawing.SystemColors.Control
        Appearance187.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance187.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BSANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance187
        Me.BSANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BSANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance188.BackColor = System.Drawing.SystemColors.Window
        Appearance188.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BSANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance188
        Appearance189.BackColor = System.Drawing.SystemColors.Highlight
        Appearance189.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BSANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance189
        Me.BSANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BSANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance190.BackColor = System.Drawing.SystemColors.Window
        Me.BSANZ.DisplayLayout.Override.CardAreaAppearance = Appearance190
        Appearance191.BorderColor = System.Drawing.Color.Silver
        Appearance191.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BSANZ.DisplayLayout.Override.CellAppearance = Appearance191
        Me.BSANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BSANZ.DisplayLayout.Override.CellPadding = 0
        Appearance192.BackColor = System.Drawing.SystemColors.Control
        Appearance192.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance192.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance192.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance192.BorderColor = System.Drawing.SystemColors.Window
        Me.BSANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance192
        Appearance193.TextHAlignAsString = "Left"
        Me.BSANZ.DisplayLayout.Override.HeaderAppearance = Appearance193
        Me.BSANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BSANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance194.BackColor = System.Drawing.SystemColors.Window
        Appearance194.BorderColor = System.Drawing.Color.Silver
        Me.BSANZ.DisplayLayout.Override.RowAppearance = Appearance194
        Me.BSANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance195.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BSANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance195
        Me.BSANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BSANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BSANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BSANZ.iBSHilfe_Einsprung = Nothing
        Me.BSANZ.iBSMerkmal01 = Nothing
        Me.BSANZ.iBSMerkmal02 = Nothing
        Me.BSANZ.Location = New System.Drawing.Point(0, 0)
        Me.BSANZ.Name = "BSANZ"
        Me.BSANZ.Size = New System.Drawing.Size(217, 78)
        Me.BSANZ.TabIndex = 822
        Me.BSANZ.Visible = False
        '
        'ADANZ
        '
        Appearance196.BackColor = System.Drawing.SystemColors.Window
        Appearance196.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ADANZ.DisplayLayout.Appearance = Appearance196
        Me.ADANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ADANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance197.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance197.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance197.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance197.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.GroupByBox.Appearance = Appearance197
        Appearance198.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance198
        Me.ADANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance199.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance199.BackColor2 = System.Drawing.SystemColors.Control
        Appearance199.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance199.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance199
        Me.ADANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ADANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance200.BackColor = System.Drawing.SystemColors.Window
        Appearance200.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ADANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance200
        Appearance201.BackColor = System.Drawing.SystemColors.Highlight
        Appearance201.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ADANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance201
        Me.ADANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ADANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance202.BackColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.CardAreaAppearance = Appearance202
        Appearance203.BorderColor = System.Drawing.Color.Silver
        Appearance203.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ADANZ.DisplayLayout.Override.CellAppearance = Appearance203
        Me.ADANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ADANZ.DisplayLayout.Override.CellPadding = 0
        Appearance204.BackColor = System.Drawing.SystemColors.Control
        Appearance204.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance204.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance204.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance204.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance204
        Appearance205.TextHAlignAsString = "Left"
        Me.ADANZ.DisplayLayout.Override.HeaderAppearance = Appearance205
        Me.ADANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ADANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance206.BackColor = System.Drawing.SystemColors.Window
        Appearance206.BorderColor = System.Drawing.Color.Silver
        Me.ADANZ.DisplayLayout.Override.RowAppearance = Appearance206
        Me.ADANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance207.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ADANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance207
        Me.ADANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ADANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ADANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ADANZ.iBSHilfe_Einsprung = Nothing
        Me.ADANZ.iBSMerkmal01 = Nothing
        Me.ADANZ.iBSMerkmal02 = Nothing
        Me.ADANZ.Location = New System.Drawing.Point(0, 0)
        Me.ADANZ.Name = "ADANZ"
        Me.ADANZ.Size = New System.Drawing.Size(217, 136)
        Me.ADANZ.TabIndex = 821
        Me.ADANZ.Visible = False
        '
        'BPANZ
        '
        Appearance208.BackColor = System.Drawing.SystemColors.Window
        Appearance208.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BPANZ.DisplayLayout.Appearance = Appearance208
        Me.BPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance209.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance209.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance209.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance209.BorderColor = System.Drawing.SystemColors.Window
        Me.BPANZ.DisplayLayout.GroupByBox.Appearance = Appearance209
        Appearance210.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance210
        Me.BPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance211.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance211.BackColor2 = System.Drawing.SystemColors.Control
        Appearance211.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance211.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance211
        Me.BPANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BPANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance212.BackColor = System.Drawing.SystemColors.Window
        Appearance212.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance212
        Appearance213.BackColor = System.Drawing.SystemColors.Highlight
        Appearance213.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance213
        Me.BPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance214.BackColor = System.Drawing.SystemColors.Window
        Me.BPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance214
        Appearance215.BorderColor = System.Drawing.Color.Silver
        Appearance215.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BPANZ.DisplayLayout.Override.CellAppearance = Appearance215
        Me.BPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BPANZ.DisplayLayout.Override.CellPadding = 0
    End Sub

End Class
