Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance109.BackColor = System.Drawing.Color.White
        Appearance109.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        Me.LANG.Appearance = Appearance109
        Me.LANG.AutoSize = false
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.iBSAutoSelect = false
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = false
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = true
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = true
        Me.LANG.Size = New System.Drawing.Size(330, 137)
        Me.LANG.TabIndex = 255
        '
        'SPLITTER_VRE
        '
        Me.SPLITTER_VRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VRE.Name = "SPLITTER_VRE"
        '
        'SPLITTER_VRE.Panel1
        '
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.SPLITTER_HMI)
        '
        'SPLITTER_VRE.Panel2
        '
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.SPLITTER_HR2)
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.GB_ART)
        Me.SPLITTER_VRE.Size = New System.Drawing.Size(856, 760)
        Me.SPLITTER_VRE.SplitterDistance = 700
        Me.SPLITTER_VRE.TabIndex = 0
        '
        'SPLITTER_HMI
        '
        Me.SPLITTER_HMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HMI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HMI.Name = "SPLITTER_HMI"
        Me.SPLITTER_HMI.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HMI.Panel1
        '
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.KAANZ_Panel)
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.TLEKT)
        '
        'SPLITTER_HMI.Panel2
        '
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.PANEL_TLEIN)
        Me.SPLITTER_HMI.Size = New System.Drawing.Size(700, 760)
        Me.SPLITTER_HMI.SplitterDistance = 467
        Me.SPLITTER_HMI.TabIndex = 0
        '
        'KAANZ_Panel
        '
        Me.KAANZ_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.KAANZ_Panel.Controls.Add(Me.B_ANZ_ED)
        Me.KAANZ_Panel.Controls.Add(Me.IBSLabel1)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_AOZ)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_OEP)
        Me.KAANZ_Panel.Controls.Add(Me.IBSLabel2)
        Me.KAANZ_Panel.Controls.Add(Me.EKSAM_Panel)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_MEP)
        Me.KAANZ_Panel.Controls.Add(Me.IBSLabel3)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EKS)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK9)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK8)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK7)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK6)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK5)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK4)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK3)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK2)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_ES1)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_EK1)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SUM)
        Me.KAANZ_Panel.Controls.Add(Me.IBSLabel5)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU2)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU3)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU4)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU5)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU9)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU8)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU7)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU6)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_ST1)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_SU1)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA9)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA3)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA4)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA5)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA6)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA7)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA8)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA2)
        Me.KAANZ_Panel.Controls.Add(Me.KAANZ_KA1)
        Me.KAANZ_Panel.Location = New System.Drawing.Point(162, 3)
        Me.KAANZ_Panel.Name = "KAANZ_Panel"
        Me.KAANZ_Panel.Size = New System.Drawing.Size(535, 411)
        Me.KAANZ_Panel.TabIndex = 290
        '
        'TELLERIOLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(20, 348)
        Me.IBSLabel1.Name = "TELLERIOLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(80, 26)
        Me.IBSLabel1.TabIndex = 913
        Me.IBSLabel1.Text = "Gesamt"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_AOZ
        '
        Me.KAANZ_AOZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_AOZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KAANZ_AOZ.iBSMerkmal01 = Nothing
        Me.KAANZ_AOZ.iBSMerkmal02 = Nothing
        Me.KAANZ_AOZ.Location = New System.Drawing.Point(128, 348)
        Me.KAANZ_AOZ.Name = "KAANZ_AOZ"
        Me.KAANZ_AOZ.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_AOZ.TabIndex = 912
        Me.KAANZ_AOZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KAANZ_OEP
        '
        Me.KAANZ_OEP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_OEP.iBSMerkmal01 = Nothing
        Me.KAANZ_OEP.iBSMerkmal02 = Nothing
        Me.KAANZ_OEP.Location = New System.Drawing.Point(128, 322)
        Me.KAANZ_OEP.Name = "KAANZ_OEP"
        Me.KAANZ_OEP.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_OEP.TabIndex = 911
        Me.KAANZ_OEP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELLERIOLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(20, 322)
        Me.IBSLabel2.Name = "TELLERIOLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(80, 26)
        Me.IBSLabel2.TabIndex = 910
        Me.IBSLabel2.Text = "Ohne EP"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EKSAM_Panel
        '
        Me.EKSAM_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EKSAM_Panel.Controls.Add(Me.EKSAM)
        Me.EKSAM_Panel.Location = New System.Drawing.Point(185, 372)
        Me.EKSAM_Panel.Name = "EKSAM_Panel"
        Me.EKSAM_Panel.Size = New System.Drawing.Size(272, 78)
        Me.EKSAM_Panel.TabIndex = 897
        Me.EKSAM_Panel.Visible = false
        '
        'KAANZ_MEP
        '
        Me.KAANZ_MEP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_MEP.iBSMerkmal01 = Nothing
        Me.KAANZ_MEP.iBSMerkmal02 = Nothing
        Me.KAANZ_MEP.Location = New System.Drawing.Point(128, 296)
        Me.KAANZ_MEP.Name = "KAANZ_MEP"
        Me.KAANZ_MEP.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_MEP.TabIndex = 909
        Me.KAANZ_MEP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELLERIOLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(20, 296)
        Me.IBSLabel3.Name = "TELLERIOLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(100, 26)
        Me.IBSLabel3.TabIndex = 908
        Me.IBSLabel3.Text = "Mit EP"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_EKS
        '
        Me.KAANZ_EKS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EKS.iBSMerkmal01 = Nothing
        Me.KAANZ_EKS.iBSMerkmal02 = Nothing
        Me.KAANZ_EKS.Location = New System.Drawing.Point(335, 255)
        Me.KAANZ_EKS.Name = "KAANZ_EKS"
        Me.KAANZ_EKS.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EKS.TabIndex = 907
        Me.KAANZ_EKS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EKS.Visible = false
        '
        'KAANZ_EK9
        '
        Me.KAANZ_EK9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK9.iBSMerkmal01 = Nothing
        Me.KAANZ_EK9.iBSMerkmal02 = Nothing
        Me.KAANZ_EK9.Location = New System.Drawing.Point(335, 214)
        Me.KAANZ_EK9.Name = "KAANZ_EK9"
        Me.KAANZ_EK9.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK9.TabIndex = 906
        Me.KAANZ_EK9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK9.Visible = false
        '
        'KAANZ_EK8
        '
        Me.KAANZ_EK8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK8.iBSMerkmal01 = Nothing
        Me.KAANZ_EK8.iBSMerkmal02 = Nothing
        Me.KAANZ_EK8.Location = New System.Drawing.Point(335, 188)
        Me.KAANZ_EK8.Name = "KAANZ_EK8"
        Me.KAANZ_EK8.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK8.TabIndex = 905
        Me.KAANZ_EK8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK8.Visible = false
        '
        'KAANZ_EK7
        '
        Me.KAANZ_EK7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK7.iBSMerkmal01 = Nothing
        Me.KAANZ_EK7.iBSMerkmal02 = Nothing
        Me.KAANZ_EK7.Location = New System.Drawing.Point(335, 162)
        Me.KAANZ_EK7.Name = "KAANZ_EK7"
        Me.KAANZ_EK7.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK7.TabIndex = 904
        Me.KAANZ_EK7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK7.Visible = false
        '
        'KAANZ_EK6
        '
        Me.KAANZ_EK6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK6.iBSMerkmal01 = Nothing
        Me.KAANZ_EK6.iBSMerkmal02 = Nothing
        Me.KAANZ_EK6.Location = New System.Drawing.Point(335, 136)
        Me.KAANZ_EK6.Name = "KAANZ_EK6"
        Me.KAANZ_EK6.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK6.TabIndex = 903
        Me.KAANZ_EK6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK6.Visible = false
        '
        'KAANZ_EK5
        '
        Me.KAANZ_EK5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK5.iBSMerkmal01 = Nothing
        Me.KAANZ_EK5.iBSMerkmal02 = Nothing
        Me.KAANZ_EK5.Location = New System.Drawing.Point(335, 110)
        Me.KAANZ_EK5.Name = "KAANZ_EK5"
        Me.KAANZ_EK5.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK5.TabIndex = 902
        Me.KAANZ_EK5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK5.Visible = false
        '
        'KAANZ_EK4
        '
        Me.KAANZ_EK4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK4.iBSMerkmal01 = Nothing
        Me.KAANZ_EK4.iBSMerkmal02 = Nothing
        Me.KAANZ_EK4.Location = New System.Drawing.Point(335, 84)
        Me.KAANZ_EK4.Name = "KAANZ_EK4"
        Me.KAANZ_EK4.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK4.TabIndex = 901
        Me.KAANZ_EK4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK4.Visible = false
        '
        'KAANZ_EK3
        '
        Me.KAANZ_EK3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK3.iBSMerkmal01 = Nothing
        Me.KAANZ_EK3.iBSMerkmal02 = Nothing
        Me.KAANZ_EK3.Location = New System.Drawing.Point(335, 58)
        Me.KAANZ_EK3.Name = "KAANZ_EK3"
        Me.KAANZ_EK3.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK3.TabIndex = 900
        Me.KAANZ_EK3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK3.Visible = false
        '
        'KAANZ_EK2
        '
        Me.KAANZ_EK2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK2.iBSMerkmal01 = Nothing
        Me.KAANZ_EK2.iBSMerkmal02 = Nothing
        Me.KAANZ_EK2.Location = New System.Drawing.Point(335, 32)
        Me.KAANZ_EK2.Name = "KAANZ_EK2"
        Me.KAANZ_EK2.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK2.TabIndex = 899
        Me.KAANZ_EK2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK2.Visible = false
        '
        'KAANZ_ES1
        '
        Me.KAANZ_ES1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_ES1.iBSMerkmal01 = Nothing
        Me.KAANZ_ES1.iBSMerkmal02 = Nothing
        Me.KAANZ_ES1.Location = New System.Drawing.Point(435, 6)
        Me.KAANZ_ES1.Name = "KAANZ_ES1"
        Me.KAANZ_ES1.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_ES1.TabIndex = 898
        Me.KAANZ_ES1.Text = "Std"
        Me.KAANZ_ES1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_ES1.Visible = false
        '
        'KAANZ_EK1
        '
        Me.KAANZ_EK1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_EK1.iBSMerkmal01 = Nothing
        Me.KAANZ_EK1.iBSMerkmal02 = Nothing
        Me.KAANZ_EK1.Location = New System.Drawing.Point(335, 6)
        Me.KAANZ_EK1.Name = "KAANZ_EK1"
        Me.KAANZ_EK1.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_EK1.TabIndex = 897
        Me.KAANZ_EK1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KAANZ_EK1.Visible = false
        '
        'KAANZ_SUM
        '
        Me.KAANZ_SUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.KAANZ_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline),System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KAANZ_SUM.iBSMerkmal01 = Nothing
        Me.KAANZ_SUM.iBSMerkmal02 = Nothing
        Me.KAANZ_SUM.Location = New System.Drawing.Point(128, 255)
        Me.KAANZ_SUM.Name = "KAANZ_SUM"
        Me.KAANZ_SUM.Size = New System.Drawing.Size(100, 26)
        Me.KAANZ_SUM.TabIndex = 896
        Me.KAANZ_SUM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TELLERIOLabel5
        '
        Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(20, 255)
        Me.IBSLabel5.Name = "TELLERIOLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(100, 26)
        Me.IBSLabel5.TabIndex = 895
        Me.IBSLabel5.Text = "Gesamt"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KAANZ_SU2
        '
        Me.KAANZ_SU2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_ST1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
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
        Me.KAANZ_SU1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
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
        'TLEKT
        '
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Appearance110.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TLEKT.DisplayLayout.Appearance = Appearance110
        Me.TLEKT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TLEKT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance111.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance111.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance111.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.GroupByBox.Appearance = Appearance111
        Appearance112.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance112
        Me.TLEKT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance113.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance113.BackColor2 = System.Drawing.SystemColors.Control
        Appearance113.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance113.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.PromptAppearance = Appearance113
        Me.TLEKT.DisplayLayout.MaxColScrollRegions = 1
        Me.TLEKT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TLEKT.DisplayLayout.Override.ActiveCellAppearance = Appearance114
        Appearance115.BackColor = System.Drawing.SystemColors.Highlight
        Appearance115.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TLEKT.DisplayLayout.Override.ActiveRowAppearance = Appearance115
        Me.TLEKT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TLEKT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.CardAreaAppearance = Appearance116
        Appearance117.BorderColor = System.Drawing.Color.Silver
        Appearance117.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TLEKT.DisplayLayout.Override.CellAppearance = Appearance117
        Me.TLEKT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TLEKT.DisplayLayout.Override.CellPadding = 0
        Appearance118.BackColor = System.Drawing.SystemColors.Control
        Appearance118.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance118.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance118.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance118.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.GroupByRowAppearance = Appearance118
        Appearance119.TextHAlignAsString = "Left"
        Me.TLEKT.DisplayLayout.Override.HeaderAppearance = Appearance119
        Me.TLEKT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TLEKT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.BorderColor = System.Drawing.Color.Silver
        Me.TLEKT.DisplayLayout.Override.RowAppearance = Appearance120
        Me.TLEKT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance121.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TLEKT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance121
        Me.TLEKT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TLEKT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TLEKT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TLEKT.iBSHilfe_Einsprung = Nothing
        Me.TLEKT.iBSMerkmal01 = Nothing
        Me.TLEKT.iBSMerkmal02 = Nothing
        Me.TLEKT.Location = New System.Drawing.Point(0, 0)
        Me.TLEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.TLEKT.Name = "TLEKT"
        Me.TLEKT.Size = New System.Drawing.Size(144, 345)
        Me.TLEKT.TabIndex = 6
        Me.TLEKT.Visible = false
        '
        'PANEL_TLEIN
        '
        Me.PANEL_TLEIN.Controls.Add(Me.SPLITTER_TLEIN)
        Me.PANEL_TLEIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_TLEIN.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_TLEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_TLEIN.Name = "PANEL_TLEIN"
        Me.PANEL_TLEIN.Size = New System.Drawing.Size(700, 289)
        Me.PANEL_TLEIN.TabIndex = 1
        '
        'SPLITTER_TLEIN
        '
        Me.SPLITTER_TLEIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_TLEIN.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_TLEIN.Name = "SPLITTER_TLEIN"
        Me.SPLITTER_TLEIN.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_TLEIN.Panel1
        '
        Me.SPLITTER_TLEIN.Panel1.Controls.Add(Me.TLEIN)
        '
        'SPLITTER_TLEIN.Panel2
        '
        Me.SPLITTER_TLEIN.Panel2.Controls.Add(Me.EK215)
        Me.SPLITTER_TLEIN.Panel2.Controls.Add(Me.EKEIN)
        Me.SPLITTER_TLEIN.Size = New System.Drawing.Size(700, 289)
        Me.SPLITTER_TLEIN.SplitterDistance = 144
        Me.SPLITTER_TLEIN.TabIndex = 291
        '
        'SPLITTER_HR2
        '
        Me.SPLITTER_HR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HR2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HR2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HR2.Name = "SPLITTER_HR2"
        Me.SPLITTER_HR2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HR2.Panel1
        '
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.B_EXPAND)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.GroupBox1)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.CB_TL)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.CB_MA)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.B_PV)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.B_UM)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.CB_GE)
        Me.SPLITTER_HR2.Panel1.Controls.Add(Me.CB_LO)
        '
        'SPLITTER_HR2.Panel2
        '
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.KAANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.SUANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.GEANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.LOANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.MAANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.TLANZ)
        Me.SPLITTER_HR2.Panel2.Controls.Add(Me.PVANZ)
        Me.SPLITTER_HR2.Size = New System.Drawing.Size(152, 760)
        Me.SPLITTER_HR2.SplitterDistance = 132
        Me.SPLITTER_HR2.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 3)
        Me.GroupBox1.TabIndex = 853
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 216)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 3)
        Me.GroupBox2.TabIndex = 852
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "GroupBox2"
        '
        'KAANZ
        '
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance122
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance123.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance123.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance123.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance123
        Appearance124.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance124
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance125.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance125.BackColor2 = System.Drawing.SystemColors.Control
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance125.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance125
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Appearance126.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance126
        Appearance127.BackColor = System.Drawing.SystemColors.Highlight
        Appearance127.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance127
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance128
        Appearance129.BorderColor = System.Drawing.Color.Silver
        Appearance129.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance129
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance130.BackColor = System.Drawing.SystemColors.Control
        Appearance130.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance130.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance130.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance130.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance130
        Appearance131.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance131
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance132
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance133.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance133
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(53, 505)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(82, 113)
        Me.KAANZ.TabIndex = 300
        Me.KAANZ.Visible = false
        '
        'SUANZ
        '
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Appearance134.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SUANZ.DisplayLayout.Appearance = Appearance134
        Me.SUANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SUANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance135.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance135.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance135.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance135.BorderColor = System.Drawing.SystemColors.Window
        Me.SUANZ.DisplayLayout.GroupByBox.Appearance = Appearance135
        Appearance136.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SUANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance136
        Me.SUANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance137.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance137.BackColor2 = System.Drawing.SystemColors.Control
        Appearance137.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance137.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SUANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance137
        Me.SUANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SUANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance138.BackColor = System.Drawing.SystemColors.Window
        Appearance138.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SUANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance138
        Appearance139.BackColor = System.Drawing.SystemColors.Highlight
        Appearance139.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SUANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance139
        Me.SUANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SUANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance140.BackColor = System.Drawing.SystemColors.Window
        Me.SUANZ.DisplayLayout.Override.CardAreaAppearance = Appearance140
        Appearance141.BorderColor = System.Drawing.Color.Silver
        Appearance141.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SUANZ.DisplayLayout.Override.CellAppearance = Appearance141
        Me.SUANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.SUANZ.DisplayLayout.Override.CellPadding = 0
    End Sub

End Class
