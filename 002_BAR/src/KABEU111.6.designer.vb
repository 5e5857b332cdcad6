Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEU111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bieter hinzufügen", Infragistics.Win.ToolTipImage.Default, "Adressverwaltung", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur die EP's eingelesen.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.GB_EIN.Controls.Add(Me.CB_15N)
        Me.GB_EIN.Controls.Add(Me.CB_15I)
        Me.GB_EIN.Controls.Add(Me.CB_15P)
        Me.GB_EIN.Controls.Add(Me.CB_151)
        Me.GB_EIN.Controls.Add(Me.CB_152)
        Me.GB_EIN.Controls.Add(Me.CB_153)
        Me.GB_EIN.Controls.Add(Me.CB_154)
        Me.GB_EIN.Controls.Add(Me.CB_155)
        Me.GB_EIN.Controls.Add(Me.CB_14N)
        Me.GB_EIN.Controls.Add(Me.CB_14I)
        Me.GB_EIN.Controls.Add(Me.CB_14P)
        Me.GB_EIN.Controls.Add(Me.CB_141)
        Me.GB_EIN.Controls.Add(Me.CB_142)
        Me.GB_EIN.Controls.Add(Me.CB_143)
        Me.GB_EIN.Controls.Add(Me.CB_144)
        Me.GB_EIN.Controls.Add(Me.CB_145)
        Me.GB_EIN.Controls.Add(Me.CB_13N)
        Me.GB_EIN.Controls.Add(Me.CB_13I)
        Me.GB_EIN.Controls.Add(Me.CB_13P)
        Me.GB_EIN.Controls.Add(Me.CB_131)
        Me.GB_EIN.Controls.Add(Me.CB_132)
        Me.GB_EIN.Controls.Add(Me.CB_133)
        Me.GB_EIN.Controls.Add(Me.CB_134)
        Me.GB_EIN.Controls.Add(Me.CB_135)
        Me.GB_EIN.Controls.Add(Me.CB_12N)
        Me.GB_EIN.Controls.Add(Me.CB_12I)
        Me.GB_EIN.Controls.Add(Me.CB_12P)
        Me.GB_EIN.Controls.Add(Me.CB_121)
        Me.GB_EIN.Controls.Add(Me.CB_122)
        Me.GB_EIN.Controls.Add(Me.CB_123)
        Me.GB_EIN.Controls.Add(Me.CB_124)
        Me.GB_EIN.Controls.Add(Me.CB_125)
        Me.GB_EIN.Controls.Add(Me.CB_11N)
        Me.GB_EIN.Controls.Add(Me.CB_11I)
        Me.GB_EIN.Controls.Add(Me.CB_11P)
        Me.GB_EIN.Controls.Add(Me.CB_111)
        Me.GB_EIN.Controls.Add(Me.CB_112)
        Me.GB_EIN.Controls.Add(Me.CB_113)
        Me.GB_EIN.Controls.Add(Me.CB_114)
        Me.GB_EIN.Controls.Add(Me.CB_115)
        Me.GB_EIN.Controls.Add(Me.IBSLabel24)
        Me.GB_EIN.Controls.Add(Me.MUSTER)
        Me.GB_EIN.Controls.Add(Me.CB_10N)
        Me.GB_EIN.Controls.Add(Me.CB_10I)
        Me.GB_EIN.Controls.Add(Me.CB_10P)
        Me.GB_EIN.Controls.Add(Me.CB_101)
        Me.GB_EIN.Controls.Add(Me.CB_102)
        Me.GB_EIN.Controls.Add(Me.CB_103)
        Me.GB_EIN.Controls.Add(Me.CB_104)
        Me.GB_EIN.Controls.Add(Me.CB_105)
        Me.GB_EIN.Controls.Add(Me.CB_09N)
        Me.GB_EIN.Controls.Add(Me.CB_09I)
        Me.GB_EIN.Controls.Add(Me.CB_09P)
        Me.GB_EIN.Controls.Add(Me.CB_091)
        Me.GB_EIN.Controls.Add(Me.CB_092)
        Me.GB_EIN.Controls.Add(Me.CB_093)
        Me.GB_EIN.Controls.Add(Me.CB_094)
        Me.GB_EIN.Controls.Add(Me.CB_095)
        Me.GB_EIN.Controls.Add(Me.CB_08N)
        Me.GB_EIN.Controls.Add(Me.CB_08I)
        Me.GB_EIN.Controls.Add(Me.CB_08P)
        Me.GB_EIN.Controls.Add(Me.CB_081)
        Me.GB_EIN.Controls.Add(Me.CB_082)
        Me.GB_EIN.Controls.Add(Me.CB_083)
        Me.GB_EIN.Controls.Add(Me.CB_084)
        Me.GB_EIN.Controls.Add(Me.CB_085)
        Me.GB_EIN.Controls.Add(Me.CB_07N)
        Me.GB_EIN.Controls.Add(Me.CB_07I)
        Me.GB_EIN.Controls.Add(Me.CB_07P)
        Me.GB_EIN.Controls.Add(Me.CB_071)
        Me.GB_EIN.Controls.Add(Me.CB_072)
        Me.GB_EIN.Controls.Add(Me.CB_073)
        Me.GB_EIN.Controls.Add(Me.CB_074)
        Me.GB_EIN.Controls.Add(Me.CB_075)
        Me.GB_EIN.Controls.Add(Me.CB_06N)
        Me.GB_EIN.Controls.Add(Me.CB_06I)
        Me.GB_EIN.Controls.Add(Me.CB_06P)
        Me.GB_EIN.Controls.Add(Me.CB_061)
        Me.GB_EIN.Controls.Add(Me.CB_062)
        Me.GB_EIN.Controls.Add(Me.CB_063)
        Me.GB_EIN.Controls.Add(Me.CB_064)
        Me.GB_EIN.Controls.Add(Me.CB_065)
        Me.GB_EIN.Controls.Add(Me.CB_05N)
        Me.GB_EIN.Controls.Add(Me.CB_05I)
        Me.GB_EIN.Controls.Add(Me.CB_05P)
        Me.GB_EIN.Controls.Add(Me.CB_051)
        Me.GB_EIN.Controls.Add(Me.CB_052)
        Me.GB_EIN.Controls.Add(Me.CB_053)
        Me.GB_EIN.Controls.Add(Me.CB_054)
        Me.GB_EIN.Controls.Add(Me.CB_055)
        Me.GB_EIN.Controls.Add(Me.CB_04N)
        Me.GB_EIN.Controls.Add(Me.CB_04I)
        Me.GB_EIN.Controls.Add(Me.CB_04P)
        Me.GB_EIN.Controls.Add(Me.CB_041)
        Me.GB_EIN.Controls.Add(Me.CB_042)
        Me.GB_EIN.Controls.Add(Me.CB_043)
        Me.GB_EIN.Controls.Add(Me.CB_044)
        Me.GB_EIN.Controls.Add(Me.CB_045)
        Me.GB_EIN.Controls.Add(Me.CB_03N)
        Me.GB_EIN.Controls.Add(Me.CB_03I)
        Me.GB_EIN.Controls.Add(Me.CB_03P)
        Me.GB_EIN.Controls.Add(Me.CB_031)
        Me.GB_EIN.Controls.Add(Me.CB_032)
        Me.GB_EIN.Controls.Add(Me.CB_033)
        Me.GB_EIN.Controls.Add(Me.CB_034)
        Me.GB_EIN.Controls.Add(Me.CB_035)
        Me.GB_EIN.Controls.Add(Me.CB_02N)
        Me.GB_EIN.Controls.Add(Me.CB_02I)
        Me.GB_EIN.Controls.Add(Me.CB_02P)
        Me.GB_EIN.Controls.Add(Me.CB_021)
        Me.GB_EIN.Controls.Add(Me.CB_022)
        Me.GB_EIN.Controls.Add(Me.CB_023)
        Me.GB_EIN.Controls.Add(Me.CB_024)
        Me.GB_EIN.Controls.Add(Me.CB_025)
        Me.GB_EIN.Controls.Add(Me.IBSLabel19)
        Me.GB_EIN.Controls.Add(Me.IBSLabel20)
        Me.GB_EIN.Controls.Add(Me.IBSLabel21)
        Me.GB_EIN.Controls.Add(Me.IBSLabel22)
        Me.GB_EIN.Controls.Add(Me.IBSLabel23)
        Me.GB_EIN.Controls.Add(Me.IBSLabel18)
        Me.GB_EIN.Controls.Add(Me.IBSLabel17)
        Me.GB_EIN.Controls.Add(Me.IBSLabel16)
        Me.GB_EIN.Controls.Add(Me.IBSLabel15)
        Me.GB_EIN.Controls.Add(Me.IBSLabel14)
        Me.GB_EIN.Controls.Add(Me.IBSLabel13)
        Me.GB_EIN.Controls.Add(Me.IBSLabel12)
        Me.GB_EIN.Controls.Add(Me.IBSLabel11)
        Me.GB_EIN.Controls.Add(Me.IBSLabel10)
        Me.GB_EIN.Controls.Add(Me.CB_01N)
        Me.GB_EIN.Controls.Add(Me.CB_01I)
        Me.GB_EIN.Controls.Add(Me.CB_01P)
        Me.GB_EIN.Controls.Add(Me.CB_011)
        Me.GB_EIN.Controls.Add(Me.IBSLabel9)
        Me.GB_EIN.Controls.Add(Me.IBSLabel8)
        Me.GB_EIN.Controls.Add(Me.IBSLabel7)
        Me.GB_EIN.Controls.Add(Me.IBSLabel2)
        Me.GB_EIN.Controls.Add(Me.IBSLabel1)
        Me.GB_EIN.Controls.Add(Me.IBSLabel6)
        Me.GB_EIN.Controls.Add(Me.IBSLabel5)
        Me.GB_EIN.Controls.Add(Me.IBSLabel4)
        Me.GB_EIN.Controls.Add(Me.IBSLabel3)
        Me.GB_EIN.Controls.Add(Me.CB_012)
        Me.GB_EIN.Controls.Add(Me.CB_013)
        Me.GB_EIN.Controls.Add(Me.CB_014)
        Me.GB_EIN.Controls.Add(Me.CB_015)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(4, 6)
        Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(457, 744)
        Me.GB_EIN.TabIndex = 372
        Me.GB_EIN.Text = "Steuerung Ordnungszahl"
        '
        'CB_19N
        '
        Me.CB_19N.iBSMerkmal01 = Nothing
        Me.CB_19N.iBSMerkmal02 = Nothing
        Me.CB_19N.Location = New System.Drawing.Point(319, 462)
        Me.CB_19N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_19N.Name = "CB_19N"
        Me.CB_19N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_19N.Size = New System.Drawing.Size(21, 23)
        Me.CB_19N.TabIndex = 921
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_19N, UltraToolTipInfo1)
        Me.CB_19N.UseVisualStyleBackColor = True
        '
        'CB_20N
        '
        Me.CB_20N.iBSMerkmal01 = Nothing
        Me.CB_20N.iBSMerkmal02 = Nothing
        Me.CB_20N.Location = New System.Drawing.Point(319, 485)
        Me.CB_20N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_20N.Name = "CB_20N"
        Me.CB_20N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_20N.Size = New System.Drawing.Size(21, 23)
        Me.CB_20N.TabIndex = 920
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_20N, UltraToolTipInfo2)
        Me.CB_20N.UseVisualStyleBackColor = True
        '
        'CB_19I
        '
        Me.CB_19I.iBSMerkmal01 = Nothing
        Me.CB_19I.iBSMerkmal02 = Nothing
        Me.CB_19I.Location = New System.Drawing.Point(245, 462)
        Me.CB_19I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_19I.Name = "CB_19I"
        Me.CB_19I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_19I.Size = New System.Drawing.Size(21, 23)
        Me.CB_19I.TabIndex = 919
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_19I, UltraToolTipInfo3)
        Me.CB_19I.UseVisualStyleBackColor = True
        '
        'B_BIETER
        '
        Me.B_BIETER.Image = CType(resources.GetObject("B_BIETER.Image"), System.Drawing.Image)
        Me.B_BIETER.Location = New System.Drawing.Point(338, 613)
        Me.B_BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIETER.Name = "B_BIETER"
        Me.B_BIETER.Size = New System.Drawing.Size(36, 25)
        Me.B_BIETER.TabIndex = 943
        UltraToolTipInfo4.ToolTipText = "Bieter hinzufügen"
        UltraToolTipInfo4.ToolTipTitle = "Adressverwaltung"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIETER, UltraToolTipInfo4)
        Me.B_BIETER.UseVisualStyleBackColor = True
        '
        'H_BIETER
        '
        Me.H_BIETER.AutoSize = False
        Me.H_BIETER.iBSAutoSelect = True
        Me.H_BIETER.iBSFNr = 0
        Me.H_BIETER.iBSMerkmal01 = Nothing
        Me.H_BIETER.iBSMerkmal02 = Nothing
        Me.H_BIETER.iBSPruefStatus = Nothing
        Me.H_BIETER.iBSSMOD_ok = False
        Me.H_BIETER.Location = New System.Drawing.Point(37, 613)
        Me.H_BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BIETER.MaxLength = 50
        Me.H_BIETER.Name = "H_BIETER"
        Me.H_BIETER.ReadOnly = True
        Me.H_BIETER.Size = New System.Drawing.Size(300, 25)
        Me.H_BIETER.TabIndex = 944
        Me.H_BIETER.WordWrap = False
        '
        'CB_20I
        '
        Me.CB_20I.iBSMerkmal01 = Nothing
        Me.CB_20I.iBSMerkmal02 = Nothing
        Me.CB_20I.Location = New System.Drawing.Point(245, 485)
        Me.CB_20I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_20I.Name = "CB_20I"
        Me.CB_20I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_20I.Size = New System.Drawing.Size(21, 23)
        Me.CB_20I.TabIndex = 918
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_20I, UltraToolTipInfo5)
        Me.CB_20I.UseVisualStyleBackColor = True
        '
        'CB_19P
        '
        Me.CB_19P.iBSMerkmal01 = Nothing
        Me.CB_19P.iBSMerkmal02 = Nothing
        Me.CB_19P.Location = New System.Drawing.Point(221, 462)
        Me.CB_19P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_19P.Name = "CB_19P"
        Me.CB_19P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_19P.Size = New System.Drawing.Size(21, 23)
        Me.CB_19P.TabIndex = 917
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_19P, UltraToolTipInfo6)
        Me.CB_19P.UseVisualStyleBackColor = True
        '
        'DD_PA
        '
        Me.DD_PA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_PA.FormattingEnabled = True
        Me.DD_PA.Location = New System.Drawing.Point(16, 757)
        Me.DD_PA.Name = "DD_PA"
        Me.DD_PA.Size = New System.Drawing.Size(419, 21)
        Me.DD_PA.TabIndex = 940
        UltraToolTipInfo7.ToolTipTextFormatted = "Wählen Sie hier die gewünschte zu ersetzende Positionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_PA, UltraToolTipInfo7)
        '
        'DD_GEW
        '
        Me.DD_GEW.FormattingEnabled = True
        Me.DD_GEW.Location = New System.Drawing.Point(37, 584)
        Me.DD_GEW.MaxLength = 255
        Me.DD_GEW.Name = "DD_GEW"
        Me.DD_GEW.Size = New System.Drawing.Size(300, 21)
        Me.DD_GEW.TabIndex = 942
        '
        'CB_20P
        '
        Me.CB_20P.iBSMerkmal01 = Nothing
        Me.CB_20P.iBSMerkmal02 = Nothing
        Me.CB_20P.Location = New System.Drawing.Point(221, 485)
        Me.CB_20P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_20P.Name = "CB_20P"
        Me.CB_20P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_20P.Size = New System.Drawing.Size(21, 23)
        Me.CB_20P.TabIndex = 916
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_20P, UltraToolTipInfo8)
        Me.CB_20P.UseVisualStyleBackColor = True
        '
        'CB_201
        '
        Me.CB_201.iBSMerkmal01 = Nothing
        Me.CB_201.iBSMerkmal02 = Nothing
        Me.CB_201.Location = New System.Drawing.Point(197, 485)
        Me.CB_201.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_201.Name = "CB_201"
        Me.CB_201.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_201.Size = New System.Drawing.Size(21, 23)
        Me.CB_201.TabIndex = 915
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_201, UltraToolTipInfo9)
        Me.CB_201.UseVisualStyleBackColor = True
        '
        'CB_191
        '
        Me.CB_191.iBSMerkmal01 = Nothing
        Me.CB_191.iBSMerkmal02 = Nothing
        Me.CB_191.Location = New System.Drawing.Point(197, 462)
        Me.CB_191.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_191.Name = "CB_191"
        Me.CB_191.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_191.Size = New System.Drawing.Size(21, 23)
        Me.CB_191.TabIndex = 914
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_191, UltraToolTipInfo10)
        Me.CB_191.UseVisualStyleBackColor = True
        '
        'CB_202
        '
        Me.CB_202.iBSMerkmal01 = Nothing
        Me.CB_202.iBSMerkmal02 = Nothing
        Me.CB_202.Location = New System.Drawing.Point(173, 485)
        Me.CB_202.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_202.Name = "CB_202"
        Me.CB_202.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_202.Size = New System.Drawing.Size(21, 23)
        Me.CB_202.TabIndex = 913
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_202, UltraToolTipInfo11)
        Me.CB_202.UseVisualStyleBackColor = True
        '
        'CB_192
        '
        Me.CB_192.iBSMerkmal01 = Nothing
        Me.CB_192.iBSMerkmal02 = Nothing
        Me.CB_192.Location = New System.Drawing.Point(173, 462)
        Me.CB_192.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_192.Name = "CB_192"
        Me.CB_192.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_192.Size = New System.Drawing.Size(21, 23)
        Me.CB_192.TabIndex = 912
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_192, UltraToolTipInfo12)
        Me.CB_192.UseVisualStyleBackColor = True
        '
        'CB_203
        '
        Me.CB_203.iBSMerkmal01 = Nothing
        Me.CB_203.iBSMerkmal02 = Nothing
        Me.CB_203.Location = New System.Drawing.Point(149, 485)
        Me.CB_203.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_203.Name = "CB_203"
        Me.CB_203.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_203.Size = New System.Drawing.Size(21, 23)
        Me.CB_203.TabIndex = 911
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_203, UltraToolTipInfo13)
        Me.CB_203.UseVisualStyleBackColor = True
        '
        'CB_193
        '
        Me.CB_193.iBSMerkmal01 = Nothing
        Me.CB_193.iBSMerkmal02 = Nothing
        Me.CB_193.Location = New System.Drawing.Point(149, 462)
        Me.CB_193.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_193.Name = "CB_193"
        Me.CB_193.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_193.Size = New System.Drawing.Size(21, 23)
        Me.CB_193.TabIndex = 910
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_193, UltraToolTipInfo14)
        Me.CB_193.UseVisualStyleBackColor = True
        '
        'CB_204
        '
        Me.CB_204.iBSMerkmal01 = Nothing
        Me.CB_204.iBSMerkmal02 = Nothing
        Me.CB_204.Location = New System.Drawing.Point(125, 485)
        Me.CB_204.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_204.Name = "CB_204"
        Me.CB_204.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_204.Size = New System.Drawing.Size(21, 23)
        Me.CB_204.TabIndex = 909
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_204, UltraToolTipInfo15)
        Me.CB_204.UseVisualStyleBackColor = True
        '
        'CB_194
        '
        Me.CB_194.iBSMerkmal01 = Nothing
        Me.CB_194.iBSMerkmal02 = Nothing
        Me.CB_194.Location = New System.Drawing.Point(125, 462)
        Me.CB_194.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_194.Name = "CB_194"
        Me.CB_194.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_194.Size = New System.Drawing.Size(21, 23)
        Me.CB_194.TabIndex = 908
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_194, UltraToolTipInfo16)
        Me.CB_194.UseVisualStyleBackColor = True
        '
        'CB_205
        '
        Me.CB_205.iBSMerkmal01 = Nothing
        Me.CB_205.iBSMerkmal02 = Nothing
        Me.CB_205.Location = New System.Drawing.Point(101, 485)
        Me.CB_205.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_205.Name = "CB_205"
        Me.CB_205.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_205.Size = New System.Drawing.Size(21, 23)
        Me.CB_205.TabIndex = 907
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_205, UltraToolTipInfo17)
        Me.CB_205.UseVisualStyleBackColor = True
        '
        'CB_195
        '
        Me.CB_195.iBSMerkmal01 = Nothing
        Me.CB_195.iBSMerkmal02 = Nothing
        Me.CB_195.Location = New System.Drawing.Point(101, 462)
        Me.CB_195.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_195.Name = "CB_195"
        Me.CB_195.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_195.Size = New System.Drawing.Size(21, 23)
        Me.CB_195.TabIndex = 906
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_195, UltraToolTipInfo18)
        Me.CB_195.UseVisualStyleBackColor = True
        '
        'CB_EP1
        '
        Me.CB_EP1.iBSMerkmal01 = Nothing
        Me.CB_EP1.iBSMerkmal02 = Nothing
        Me.CB_EP1.Location = New System.Drawing.Point(16, 640)
        Me.CB_EP1.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP1.Name = "CB_EP1"
        Me.CB_EP1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP1.Size = New System.Drawing.Size(106, 25)
        Me.CB_EP1.TabIndex = 903
        Me.CB_EP1.Text = "Nur EP's"
        Me.CB_EP1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Es werden nur die EP's eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP1, UltraToolTipInfo19)
        Me.CB_EP1.UseVisualStyleBackColor = True
        '
        'CB_18N
        '
        Me.CB_18N.iBSMerkmal01 = Nothing
        Me.CB_18N.iBSMerkmal02 = Nothing
        Me.CB_18N.Location = New System.Drawing.Point(319, 439)
        Me.CB_18N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_18N.Name = "CB_18N"
        Me.CB_18N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_18N.Size = New System.Drawing.Size(21, 23)
        Me.CB_18N.TabIndex = 902
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_18N, UltraToolTipInfo20)
        Me.CB_18N.UseVisualStyleBackColor = True
        '
        'CB_18I
        '
        Me.CB_18I.iBSMerkmal01 = Nothing
        Me.CB_18I.iBSMerkmal02 = Nothing
        Me.CB_18I.Location = New System.Drawing.Point(245, 439)
        Me.CB_18I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_18I.Name = "CB_18I"
        Me.CB_18I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_18I.Size = New System.Drawing.Size(21, 23)
        Me.CB_18I.TabIndex = 901
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_18I, UltraToolTipInfo21)
        Me.CB_18I.UseVisualStyleBackColor = True
        '
        'CB_18P
        '
        Me.CB_18P.iBSMerkmal01 = Nothing
        Me.CB_18P.iBSMerkmal02 = Nothing
        Me.CB_18P.Location = New System.Drawing.Point(221, 439)
        Me.CB_18P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_18P.Name = "CB_18P"
        Me.CB_18P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_18P.Size = New System.Drawing.Size(21, 23)
        Me.CB_18P.TabIndex = 900
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_18P, UltraToolTipInfo22)
        Me.CB_18P.UseVisualStyleBackColor = True
        '
        'CB_181
        '
        Me.CB_181.iBSMerkmal01 = Nothing
        Me.CB_181.iBSMerkmal02 = Nothing
        Me.CB_181.Location = New System.Drawing.Point(197, 439)
        Me.CB_181.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_181.Name = "CB_181"
        Me.CB_181.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_181.Size = New System.Drawing.Size(21, 23)
        Me.CB_181.TabIndex = 899
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_181, UltraToolTipInfo23)
        Me.CB_181.UseVisualStyleBackColor = True
        '
        'CB_182
        '
        Me.CB_182.iBSMerkmal01 = Nothing
        Me.CB_182.iBSMerkmal02 = Nothing
        Me.CB_182.Location = New System.Drawing.Point(173, 439)
        Me.CB_182.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_182.Name = "CB_182"
        Me.CB_182.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_182.Size = New System.Drawing.Size(21, 23)
        Me.CB_182.TabIndex = 898
        UltraToolTipInfo24.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_182, UltraToolTipInfo24)
        Me.CB_182.UseVisualStyleBackColor = True
        '
        'CB_183
        '
        Me.CB_183.iBSMerkmal01 = Nothing
        Me.CB_183.iBSMerkmal02 = Nothing
        Me.CB_183.Location = New System.Drawing.Point(149, 439)
        Me.CB_183.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_183.Name = "CB_183"
        Me.CB_183.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_183.Size = New System.Drawing.Size(21, 23)
        Me.CB_183.TabIndex = 897
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_183, UltraToolTipInfo25)
        Me.CB_183.UseVisualStyleBackColor = True
        '
        'CB_184
        '
        Me.CB_184.iBSMerkmal01 = Nothing
        Me.CB_184.iBSMerkmal02 = Nothing
        Me.CB_184.Location = New System.Drawing.Point(125, 439)
        Me.CB_184.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_184.Name = "CB_184"
        Me.CB_184.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_184.Size = New System.Drawing.Size(21, 23)
        Me.CB_184.TabIndex = 896
        UltraToolTipInfo26.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_184, UltraToolTipInfo26)
        Me.CB_184.UseVisualStyleBackColor = True
        '
        'CB_185
        '
        Me.CB_185.iBSMerkmal01 = Nothing
        Me.CB_185.iBSMerkmal02 = Nothing
        Me.CB_185.Location = New System.Drawing.Point(101, 439)
        Me.CB_185.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_185.Name = "CB_185"
        Me.CB_185.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_185.Size = New System.Drawing.Size(21, 23)
        Me.CB_185.TabIndex = 895
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_185, UltraToolTipInfo27)
        Me.CB_185.UseVisualStyleBackColor = True
        '
        'CB_17N
        '
        Me.CB_17N.iBSMerkmal01 = Nothing
        Me.CB_17N.iBSMerkmal02 = Nothing
        Me.CB_17N.Location = New System.Drawing.Point(319, 416)
        Me.CB_17N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_17N.Name = "CB_17N"
        Me.CB_17N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_17N.Size = New System.Drawing.Size(21, 23)
        Me.CB_17N.TabIndex = 894
        UltraToolTipInfo28.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_17N, UltraToolTipInfo28)
        Me.CB_17N.UseVisualStyleBackColor = True
        '
        'CB_17I
        '
        Me.CB_17I.iBSMerkmal01 = Nothing
        Me.CB_17I.iBSMerkmal02 = Nothing
        Me.CB_17I.Location = New System.Drawing.Point(245, 416)
        Me.CB_17I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_17I.Name = "CB_17I"
        Me.CB_17I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_17I.Size = New System.Drawing.Size(21, 23)
        Me.CB_17I.TabIndex = 893
        UltraToolTipInfo29.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_17I, UltraToolTipInfo29)
        Me.CB_17I.UseVisualStyleBackColor = True
        '
        'CB_17P
        '
        Me.CB_17P.iBSMerkmal01 = Nothing
        Me.CB_17P.iBSMerkmal02 = Nothing
        Me.CB_17P.Location = New System.Drawing.Point(221, 416)
        Me.CB_17P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_17P.Name = "CB_17P"
        Me.CB_17P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_17P.Size = New System.Drawing.Size(21, 23)
        Me.CB_17P.TabIndex = 892
        UltraToolTipInfo30.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_17P, UltraToolTipInfo30)
        Me.CB_17P.UseVisualStyleBackColor = True
        '
        'CB_171
        '
        Me.CB_171.iBSMerkmal01 = Nothing
        Me.CB_171.iBSMerkmal02 = Nothing
        Me.CB_171.Location = New System.Drawing.Point(197, 416)
        Me.CB_171.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_171.Name = "CB_171"
        Me.CB_171.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_171.Size = New System.Drawing.Size(21, 23)
        Me.CB_171.TabIndex = 891
        UltraToolTipInfo31.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_171, UltraToolTipInfo31)
        Me.CB_171.UseVisualStyleBackColor = True
        '
        'CB_172
        '
        Me.CB_172.iBSMerkmal01 = Nothing
        Me.CB_172.iBSMerkmal02 = Nothing
        Me.CB_172.Location = New System.Drawing.Point(173, 416)
        Me.CB_172.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_172.Name = "CB_172"
        Me.CB_172.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_172.Size = New System.Drawing.Size(21, 23)
        Me.CB_172.TabIndex = 890
        UltraToolTipInfo32.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_172, UltraToolTipInfo32)
        Me.CB_172.UseVisualStyleBackColor = True
        '
        'CB_173
        '
        Me.CB_173.iBSMerkmal01 = Nothing
        Me.CB_173.iBSMerkmal02 = Nothing
        Me.CB_173.Location = New System.Drawing.Point(149, 416)
        Me.CB_173.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_173.Name = "CB_173"
        Me.CB_173.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_173.Size = New System.Drawing.Size(21, 23)
        Me.CB_173.TabIndex = 889
        UltraToolTipInfo33.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_173, UltraToolTipInfo33)
        Me.CB_173.UseVisualStyleBackColor = True
        '
        'CB_174
        '
        Me.CB_174.iBSMerkmal01 = Nothing
        Me.CB_174.iBSMerkmal02 = Nothing
        Me.CB_174.Location = New System.Drawing.Point(125, 416)
        Me.CB_174.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_174.Name = "CB_174"
        Me.CB_174.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_174.Size = New System.Drawing.Size(21, 23)
        Me.CB_174.TabIndex = 888
        UltraToolTipInfo34.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_174, UltraToolTipInfo34)
        Me.CB_174.UseVisualStyleBackColor = True
        '
        'CB_175
        '
        Me.CB_175.iBSMerkmal01 = Nothing
        Me.CB_175.iBSMerkmal02 = Nothing
        Me.CB_175.Location = New System.Drawing.Point(101, 416)
        Me.CB_175.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_175.Name = "CB_175"
        Me.CB_175.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_175.Size = New System.Drawing.Size(21, 23)
        Me.CB_175.TabIndex = 887
        UltraToolTipInfo35.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_175, UltraToolTipInfo35)
        Me.CB_175.UseVisualStyleBackColor = True
        '
        'CB_16N
        '
        Me.CB_16N.iBSMerkmal01 = Nothing
        Me.CB_16N.iBSMerkmal02 = Nothing
        Me.CB_16N.Location = New System.Drawing.Point(319, 393)
        Me.CB_16N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_16N.Name = "CB_16N"
        Me.CB_16N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_16N.Size = New System.Drawing.Size(21, 23)
        Me.CB_16N.TabIndex = 886
    End Sub

End Class
