Imports System.ComponentModel
Imports iBSWindowsControls


Partial Class KABAD111
  Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Vom Windows Form-Designer benötigt"

    <DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAD111))
    Dim UltraToolTipInfo406 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo407 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo408 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo409 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo410 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim TextBox_NonAutoSizeAppearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo411 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim TextBox_NonAutoSizeAppearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo412 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo413 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo414 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo415 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo416 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo417 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo418 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo419 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo420 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo421 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo422 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo423 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo424 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigen des Monatskalenders (mit Kalenderwochen)", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo425 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigen des Monatskalenders (mit Kalenderwochen)", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo426 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigen des Monatskalenders (mit Kalenderwochen)", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo427 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Ein eventueller Nachlaß 1 wird vom Nettorechnungsbetrag berechnet und anschließend vom Bruttobetrag abgezogen!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo428 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
    '
    'GB_ZHL
    '
    Me.GB_ZHL.Controls.Add(Me.LB_BAUBEGINN_KW)
    Me.GB_ZHL.Controls.Add(Me.LB_BAUENDE_KW)
    Me.GB_ZHL.Controls.Add(Me.LB_AUFTRAGVOM_KW)
    Me.GB_ZHL.Controls.Add(Me.GB_XR)
    Me.GB_ZHL.Controls.Add(Me.B_BAUENDE)
    Me.GB_ZHL.Controls.Add(Me.B_BAUBEGINN)
    Me.GB_ZHL.Controls.Add(Me.B_AUFTRAGVOM)
    Me.GB_ZHL.Controls.Add(Me.Monatskalender)
    Me.GB_ZHL.Controls.Add(Me.CB_BRUNAL)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel19)
    Me.GB_ZHL.Controls.Add(Me.B_BRIEFBOGEN)
    Me.GB_ZHL.Controls.Add(Me.BRIEFBOGEN)
    Me.GB_ZHL.Controls.Add(Me.B_KDNR)
    Me.GB_ZHL.Controls.Add(Me.KZI)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel18)
    Me.GB_ZHL.Controls.Add(Me.LKZ)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel17)
    Me.GB_ZHL.Controls.Add(Me.USTNR_SR)
    Me.GB_ZHL.Controls.Add(Me.ZB_SR)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel16)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel6)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel5)
    Me.GB_ZHL.Controls.Add(Me.GEW_NR)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel3)
    Me.GB_ZHL.Controls.Add(Me.LB_Zusatztext_5)
    Me.GB_ZHL.Controls.Add(Me.AD_TEXT5)
    Me.GB_ZHL.Controls.Add(Me.LB_Zusatztext_4)
    Me.GB_ZHL.Controls.Add(Me.AD_TEXT4)
    Me.GB_ZHL.Controls.Add(Me.LB_Zusatztext_2)
    Me.GB_ZHL.Controls.Add(Me.LB_Zusatztext_3)
    Me.GB_ZHL.Controls.Add(Me.LB_Zusatztext_1)
    Me.GB_ZHL.Controls.Add(Me.LB_BAUENDE)
    Me.GB_ZHL.Controls.Add(Me.BAUENDE)
    Me.GB_ZHL.Controls.Add(Me.LB_BAUBEGINN)
    Me.GB_ZHL.Controls.Add(Me.BAUBEGINN)
    Me.GB_ZHL.Controls.Add(Me.LB_AUFTRAGVOM)
    Me.GB_ZHL.Controls.Add(Me.AUFTRAGVOM)
    Me.GB_ZHL.Controls.Add(Me.VERTRAG_NR)
    Me.GB_ZHL.Controls.Add(Me.AD_TEXT1)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel12)
    Me.GB_ZHL.Controls.Add(Me.SK_AB)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel11)
    Me.GB_ZHL.Controls.Add(Me.SACHKONTO)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel10)
    Me.GB_ZHL.Controls.Add(Me.KDNR)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel9)
    Me.GB_ZHL.Controls.Add(Me.KOSTENSTELLE)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel8)
    Me.GB_ZHL.Controls.Add(Me.BAULEITER)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel7)
    Me.GB_ZHL.Controls.Add(Me.AD_TEXT3)
    Me.GB_ZHL.Controls.Add(Me.AD_TEXT2)
    Me.GB_ZHL.Controls.Add(Me.CB_KZ_SOLL_BEBU)
    Me.GB_ZHL.Controls.Add(Me.CB_UE_FIBU)
    Me.GB_ZHL.Controls.Add(Me.CB_AULO)
    Me.GB_ZHL.Controls.Add(Me.CB_P14)
    Me.GB_ZHL.Controls.Add(Me.CB_P13)
    Me.GB_ZHL.Controls.Add(Me.BANR3)
    Me.GB_ZHL.Controls.Add(Me.BANR2)
    Me.GB_ZHL.Controls.Add(Me.BANR)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel4)
    Me.GB_ZHL.Controls.Add(Me.CB_KAT)
    Me.GB_ZHL.Controls.Add(Me.ZB)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel1)
    Me.GB_ZHL.Controls.Add(Me.USTNR)
    Me.GB_ZHL.Controls.Add(Me.IBSLabel2)
    Me.GB_ZHL.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GB_ZHL.iBSHilfe_Einsprung = Nothing
    Me.GB_ZHL.iBSMerkmal01 = Nothing
    Me.GB_ZHL.iBSMerkmal02 = Nothing
    Me.GB_ZHL.Location = New System.Drawing.Point(0, 0)
    Me.GB_ZHL.Margin = New System.Windows.Forms.Padding(4)
    Me.GB_ZHL.Name = "GB_ZHL"
    Me.GB_ZHL.Size = New System.Drawing.Size(914, 570)
    Me.GB_ZHL.TabIndex = 289
    '
    'B_BEBU
    '
    Me.B_BEBU.Image = My.Resources.Resources.forwd_16
    Me.B_BEBU.Location = New System.Drawing.Point(274, 249)
    Me.B_BEBU.Name = "B_BEBU"
    Me.B_BEBU.Size = New System.Drawing.Size(27, 25)
    Me.B_BEBU.TabIndex = 862
    UltraToolTipInfo406.ToolTipTextFormatted = "Erzeugung des Gliederungsparameters <span style=""font-weight:bold;text-decoratio"& _ 
    "n: underline;"">01</span> in der Betriebsbuchhaltung für die angezeigte Kostenstel"& _ 
    "le!"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_BEBU, UltraToolTipInfo406)
    Me.B_BEBU.UseVisualStyleBackColor = true
    Me.B_BEBU.Visible = false
    '
    'B_KST
    '
    Me.B_KST.Image = My.Resources.Resources.fastf_16
    Me.B_KST.Location = New System.Drawing.Point(247, 249)
    Me.B_KST.Name = "B_KST"
    Me.B_KST.Size = New System.Drawing.Size(27, 25)
    Me.B_KST.TabIndex = 861
    UltraToolTipInfo407.ToolTipTextFormatted = "Übergabe an BPO."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_KST, UltraToolTipInfo407)
    Me.B_KST.UseVisualStyleBackColor = true
    '
    'B_GM
    '
    Me.B_GM.Image = My.Resources.Resources.image_16
    Me.B_GM.Location = New System.Drawing.Point(721, 511)
    Me.B_GM.Name = "B_GM"
    Me.B_GM.Size = New System.Drawing.Size(27, 25)
    Me.B_GM.TabIndex = 860
    UltraToolTipInfo408.ToolTipImage = Infragistics.Win.ToolTipImage.Info
    UltraToolTipInfo408.ToolTipTextFormatted = "Google Maps zur Übernahme von Koordinaten aufrufen."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_GM, UltraToolTipInfo408)
    Me.B_GM.UseVisualStyleBackColor = true
    '
    'IBSuGroupBox3
    '
    Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
    Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
    Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
    Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
    Me.IBSuGroupBox3.Location = New System.Drawing.Point(460, 499)
    Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
    Me.IBSuGroupBox3.Size = New System.Drawing.Size(410, 2)
    Me.IBSuGroupBox3.TabIndex = 859
    '
    'B_CB
    '
    Me.B_CB.Image = My.Resources.Resources.paste_16
    Me.B_CB.Location = New System.Drawing.Point(694, 511)
    Me.B_CB.Name = "B_CB"
    Me.B_CB.Size = New System.Drawing.Size(27, 25)
    Me.B_CB.TabIndex = 858
    UltraToolTipInfo409.ToolTipImage = Infragistics.Win.ToolTipImage.Info
    UltraToolTipInfo409.ToolTipTextFormatted = "Übernahme der Koordinaten aus der Zwischenablage."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_CB, UltraToolTipInfo409)
    Me.B_CB.UseVisualStyleBackColor = true
    '
    'B_ORT
    '
    Me.B_ORT.Image = CType(resources.GetObject("B_ORT.Image"),System.Drawing.Image)
    Me.B_ORT.Location = New System.Drawing.Point(693, 536)
    Me.B_ORT.Name = "B_ORT"
    Me.B_ORT.Size = New System.Drawing.Size(27, 25)
    Me.B_ORT.TabIndex = 65
    UltraToolTipInfo410.ToolTipImage = Infragistics.Win.ToolTipImage.Info
    UltraToolTipInfo410.ToolTipTextFormatted = "Anzeige in Google Maps."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_ORT, UltraToolTipInfo410)
    Me.B_ORT.UseVisualStyleBackColor = true
    '
    'IBSLabel28
    '
    Me.IBSLabel28.iBSMerkmal01 = Nothing
    Me.IBSLabel28.iBSMerkmal02 = Nothing
    Me.IBSLabel28.Location = New System.Drawing.Point(460, 537)
    Me.IBSLabel28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel28.Name = "IBSLabel28"
    Me.IBSLabel28.Size = New System.Drawing.Size(125, 25)
    Me.IBSLabel28.TabIndex = 856
    Me.IBSLabel28.Text = "Längengrad"
    Me.IBSLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'IBSLabel27
    '
    Me.IBSLabel27.iBSMerkmal01 = Nothing
    Me.IBSLabel27.iBSMerkmal02 = Nothing
    Me.IBSLabel27.Location = New System.Drawing.Point(460, 512)
    Me.IBSLabel27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel27.Name = "IBSLabel27"
    Me.IBSLabel27.Size = New System.Drawing.Size(125, 25)
    Me.IBSLabel27.TabIndex = 855
    Me.IBSLabel27.Text = "Breitengrad"
    Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'LAENGENGRAD
    '
    TextBox_NonAutoSizeAppearance7.TextHAlignAsString = "Left"
    Me.LAENGENGRAD.Appearance = TextBox_NonAutoSizeAppearance7
    Me.LAENGENGRAD.AutoSize = false
    Me.LAENGENGRAD.iBSAutoSelect = true
    Me.LAENGENGRAD.iBSFNr = 0
    Me.LAENGENGRAD.iBSMerkmal01 = Nothing
    Me.LAENGENGRAD.iBSMerkmal02 = Nothing
    Me.LAENGENGRAD.iBSPruefStatus = Nothing
    Me.LAENGENGRAD.iBSSMOD_ok = false
    Me.LAENGENGRAD.Location = New System.Drawing.Point(593, 536)
    Me.LAENGENGRAD.Margin = New System.Windows.Forms.Padding(4)
    Me.LAENGENGRAD.MaskInput = "nnn.nnnnnn"
    Me.LAENGENGRAD.MaxValue = 180R
    Me.LAENGENGRAD.MinValue = 0
    Me.LAENGENGRAD.Name = "LAENGENGRAD"
    Me.LAENGENGRAD.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
    Me.LAENGENGRAD.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.LAENGENGRAD.Size = New System.Drawing.Size(100, 25)
    Me.LAENGENGRAD.TabIndex = 64
    UltraToolTipInfo411.ToolTipTextFormatted = "Längengrad in der Form 99,999999."
    Me.UTOOLTIP.SetUltraToolTip(Me.LAENGENGRAD, UltraToolTipInfo411)
    '
    'BREITENGRAD
    '
    TextBox_NonAutoSizeAppearance8.TextHAlignAsString = "Left"
    Me.BREITENGRAD.Appearance = TextBox_NonAutoSizeAppearance8
    Me.BREITENGRAD.AutoSize = false
    Me.BREITENGRAD.iBSAutoSelect = true
    Me.BREITENGRAD.iBSFNr = 0
    Me.BREITENGRAD.iBSMerkmal01 = Nothing
    Me.BREITENGRAD.iBSMerkmal02 = Nothing
    Me.BREITENGRAD.iBSPruefStatus = Nothing
    Me.BREITENGRAD.iBSSMOD_ok = false
    Me.BREITENGRAD.Location = New System.Drawing.Point(593, 511)
    Me.BREITENGRAD.Margin = New System.Windows.Forms.Padding(4)
    Me.BREITENGRAD.MaskInput = "nn.nnnnnn"
    Me.BREITENGRAD.MaxValue = 90R
    Me.BREITENGRAD.MinValue = 0
    Me.BREITENGRAD.Name = "BREITENGRAD"
    Me.BREITENGRAD.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
    Me.BREITENGRAD.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.BREITENGRAD.Size = New System.Drawing.Size(100, 25)
    Me.BREITENGRAD.TabIndex = 63
    UltraToolTipInfo412.ToolTipTextFormatted = "Breitengrad in der Form 99,999999."
    Me.UTOOLTIP.SetUltraToolTip(Me.BREITENGRAD, UltraToolTipInfo412)
    '
    'LB_BAUBEGINN_KW
    '
    Me.LB_BAUBEGINN_KW.iBSMerkmal01 = Nothing
    Me.LB_BAUBEGINN_KW.iBSMerkmal02 = Nothing
    Me.LB_BAUBEGINN_KW.Location = New System.Drawing.Point(720, 68)
    Me.LB_BAUBEGINN_KW.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.LB_BAUBEGINN_KW.Name = "LB_BAUBEGINN_KW"
    Me.LB_BAUBEGINN_KW.Size = New System.Drawing.Size(146, 25)
    Me.LB_BAUBEGINN_KW.TabIndex = 852
    Me.LB_BAUBEGINN_KW.Text = "KW"
    Me.LB_BAUBEGINN_KW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'LB_BAUENDE_KW
    '
    Me.LB_BAUENDE_KW.iBSMerkmal01 = Nothing
    Me.LB_BAUENDE_KW.iBSMerkmal02 = Nothing
    Me.LB_BAUENDE_KW.Location = New System.Drawing.Point(720, 96)
    Me.LB_BAUENDE_KW.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.LB_BAUENDE_KW.Name = "LB_BAUENDE_KW"
    Me.LB_BAUENDE_KW.Size = New System.Drawing.Size(146, 25)
    Me.LB_BAUENDE_KW.TabIndex = 851
    Me.LB_BAUENDE_KW.Text = "KW"
    Me.LB_BAUENDE_KW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'LB_AUFTRAGVOM_KW
    '
    Me.LB_AUFTRAGVOM_KW.iBSMerkmal01 = Nothing
    Me.LB_AUFTRAGVOM_KW.iBSMerkmal02 = Nothing
    Me.LB_AUFTRAGVOM_KW.Location = New System.Drawing.Point(720, 40)
    Me.LB_AUFTRAGVOM_KW.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.LB_AUFTRAGVOM_KW.Name = "LB_AUFTRAGVOM_KW"
    Me.LB_AUFTRAGVOM_KW.Size = New System.Drawing.Size(146, 25)
    Me.LB_AUFTRAGVOM_KW.TabIndex = 850
    Me.LB_AUFTRAGVOM_KW.Text = "KW"
    Me.LB_AUFTRAGVOM_KW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'GB_XR
    '
    Me.GB_XR.Controls.Add(Me.B_XRechnung)
    Me.GB_XR.Controls.Add(Me.IBSLabel26)
    Me.GB_XR.Controls.Add(Me.eMail_AG)
    Me.GB_XR.Controls.Add(Me.IBSLabel25)
    Me.GB_XR.Controls.Add(Me.Telefon_AG)
    Me.GB_XR.Controls.Add(Me.IBSuGroupBox4)
    Me.GB_XR.Controls.Add(Me.Ansprechpartner_AG)
    Me.GB_XR.Controls.Add(Me.IBSLabel24)
    Me.GB_XR.Controls.Add(Me.IBSLabel23)
    Me.GB_XR.Controls.Add(Me.Vertragvom)
    Me.GB_XR.Controls.Add(Me.IBSLabel22)
    Me.GB_XR.Controls.Add(Me.IBSLabel21)
    Me.GB_XR.Controls.Add(Me.eMail)
    Me.GB_XR.Controls.Add(Me.Telefon)
    Me.GB_XR.Controls.Add(Me.Ansprechpartner)
    Me.GB_XR.Controls.Add(Me.IBSLabel14)
    Me.GB_XR.Controls.Add(Me.Vertragsnummer)
    Me.GB_XR.Controls.Add(Me.IBSLabel20)
    Me.GB_XR.Controls.Add(Me.Bestellnummer)
    Me.GB_XR.Controls.Add(Me.IBSLabel15)
    Me.GB_XR.Controls.Add(Me.Leitlinien_ID)
    Me.GB_XR.Controls.Add(Me.IBSLabel13)
    Me.GB_XR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline),System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.GB_XR.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
    Me.GB_XR.iBSHilfe_Einsprung = Nothing
    Me.GB_XR.iBSMerkmal01 = Nothing
    Me.GB_XR.iBSMerkmal02 = Nothing
    Me.GB_XR.Location = New System.Drawing.Point(460, 128)
    Me.GB_XR.Name = "GB_XR"
    Me.GB_XR.Size = New System.Drawing.Size(430, 282)
    Me.GB_XR.TabIndex = 849
    Me.GB_XR.Text = "XRechnung (CII)"
    UltraToolTipInfo413.ToolTipTextFormatted = "CII = <span style=""text-decoration:underline;"">C</span>ross <span style=""text-d"& _ 
    "ecoration:underline;"">I</span>ndustry <span style=""text-decoration:underline;"">I"& _ 
    "</span>nvoices"
    Me.UTOOLTIP.SetUltraToolTip(Me.GB_XR, UltraToolTipInfo413)
    '
    'B_XRechnung
    '
    Me.B_XRechnung.Location = New System.Drawing.Point(9, 255)
    Me.B_XRechnung.Name = "B_XRechnung"
    Me.B_XRechnung.Size = New System.Drawing.Size(124, 25)
    Me.B_XRechnung.TabIndex = 864
    Me.B_XRechnung.Text = "Erweitert"
    UltraToolTipInfo414.ToolTipTextFormatted = "Verwaltung der XRechnungs- und ZUGFeRD Daten."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_XRechnung, UltraToolTipInfo414)
    Me.B_XRechnung.UseVisualStyleBackColor = true
    '
    'IBSLabel26
    '
    Me.IBSLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel26.iBSMerkmal01 = Nothing
    Me.IBSLabel26.iBSMerkmal02 = Nothing
    Me.IBSLabel26.Location = New System.Drawing.Point(6, 231)
    Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel26.Name = "IBSLabel26"
    Me.IBSLabel26.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel26.TabIndex = 863
    Me.IBSLabel26.Text = "eMail (AG)"
    Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'eMail_AG
    '
    Me.eMail_AG.AutoSize = false
    Me.eMail_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.eMail_AG.iBSAutoSelect = true
    Me.eMail_AG.iBSFNr = 0
    Me.eMail_AG.iBSMerkmal01 = Nothing
    Me.eMail_AG.iBSMerkmal02 = Nothing
    Me.eMail_AG.iBSPruefStatus = Nothing
    Me.eMail_AG.iBSSMOD_ok = false
    Me.eMail_AG.Location = New System.Drawing.Point(131, 231)
    Me.eMail_AG.Margin = New System.Windows.Forms.Padding(4)
    Me.eMail_AG.MaxLength = 255
    Me.eMail_AG.Name = "eMail_AG"
    Me.eMail_AG.Size = New System.Drawing.Size(275, 25)
    Me.eMail_AG.TabIndex = 59
    UltraToolTipInfo415.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.eMail_AG, UltraToolTipInfo415)
    Me.eMail_AG.WordWrap = false
    '
    'IBSLabel25
    '
    Me.IBSLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel25.iBSMerkmal01 = Nothing
    Me.IBSLabel25.iBSMerkmal02 = Nothing
    Me.IBSLabel25.Location = New System.Drawing.Point(6, 206)
    Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel25.Name = "IBSLabel25"
    Me.IBSLabel25.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel25.TabIndex = 861
    Me.IBSLabel25.Text = "Telefon (AG)"
    Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Telefon_AG
    '
    Me.Telefon_AG.AutoSize = false
    Me.Telefon_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Telefon_AG.iBSAutoSelect = true
    Me.Telefon_AG.iBSFNr = 0
    Me.Telefon_AG.iBSMerkmal01 = Nothing
    Me.Telefon_AG.iBSMerkmal02 = Nothing
    Me.Telefon_AG.iBSPruefStatus = Nothing
    Me.Telefon_AG.iBSSMOD_ok = false
    Me.Telefon_AG.Location = New System.Drawing.Point(131, 206)
    Me.Telefon_AG.Margin = New System.Windows.Forms.Padding(4)
    Me.Telefon_AG.MaxLength = 255
    Me.Telefon_AG.Name = "Telefon_AG"
    Me.Telefon_AG.Size = New System.Drawing.Size(275, 25)
    Me.Telefon_AG.TabIndex = 58
    UltraToolTipInfo416.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Telefon_AG, UltraToolTipInfo416)
    Me.Telefon_AG.WordWrap = false
    '
    'IBSuGroupBox4
    '
    Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
    Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox5)
    Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
    Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
    Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
    Me.IBSuGroupBox4.Location = New System.Drawing.Point(9, 176)
    Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
    Me.IBSuGroupBox4.Size = New System.Drawing.Size(381, 2)
    Me.IBSuGroupBox4.TabIndex = 859
    '
    'IBSuGroupBox5
    '
    Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
    Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
    Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
    Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
    Me.IBSuGroupBox5.Location = New System.Drawing.Point(0, 164)
    Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
    Me.IBSuGroupBox5.Size = New System.Drawing.Size(381, 2)
    Me.IBSuGroupBox5.TabIndex = 372
    '
    'Ansprechpartner_AG
    '
    Me.Ansprechpartner_AG.AutoSize = false
    Me.Ansprechpartner_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Ansprechpartner_AG.iBSAutoSelect = true
    Me.Ansprechpartner_AG.iBSFNr = 0
    Me.Ansprechpartner_AG.iBSMerkmal01 = Nothing
    Me.Ansprechpartner_AG.iBSMerkmal02 = Nothing
    Me.Ansprechpartner_AG.iBSPruefStatus = Nothing
    Me.Ansprechpartner_AG.iBSSMOD_ok = false
    Me.Ansprechpartner_AG.Location = New System.Drawing.Point(131, 181)
    Me.Ansprechpartner_AG.Margin = New System.Windows.Forms.Padding(4)
    Me.Ansprechpartner_AG.MaxLength = 255
    Me.Ansprechpartner_AG.Name = "Ansprechpartner_AG"
    Me.Ansprechpartner_AG.Size = New System.Drawing.Size(275, 25)
    Me.Ansprechpartner_AG.TabIndex = 57
    UltraToolTipInfo417.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner_AG, UltraToolTipInfo417)
    Me.Ansprechpartner_AG.WordWrap = false
    '
    'IBSLabel24
    '
    Me.IBSLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel24.iBSMerkmal01 = Nothing
    Me.IBSLabel24.iBSMerkmal02 = Nothing
    Me.IBSLabel24.Location = New System.Drawing.Point(6, 181)
    Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel24.Name = "IBSLabel24"
    Me.IBSLabel24.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel24.TabIndex = 858
    Me.IBSLabel24.Text = "Kontakt (AG)"
    Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'IBSLabel23
    '
    Me.IBSLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel23.iBSMerkmal01 = Nothing
    Me.IBSLabel23.iBSMerkmal02 = Nothing
    Me.IBSLabel23.Location = New System.Drawing.Point(265, 73)
    Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel23.Name = "IBSLabel23"
    Me.IBSLabel23.Size = New System.Drawing.Size(34, 25)
    Me.IBSLabel23.TabIndex = 850
    Me.IBSLabel23.Text = "vom"
    Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Vertragvom
    '
    Me.Vertragvom.AutoSize = false
    Me.Vertragvom.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2010
    Me.Vertragvom.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Vertragvom.iBSAutoSelect = true
    Me.Vertragvom.iBSFNr = 0
    Me.Vertragvom.iBSMerkmal01 = Nothing
    Me.Vertragvom.iBSMerkmal02 = Nothing
    Me.Vertragvom.iBSPruefStatus = Nothing
    Me.Vertragvom.iBSSMOD_ok = false
    Me.Vertragvom.Location = New System.Drawing.Point(306, 73)
    Me.Vertragvom.Margin = New System.Windows.Forms.Padding(4)
    Me.Vertragvom.Name = "Vertragvom"
    Me.Vertragvom.Size = New System.Drawing.Size(100, 25)
    Me.Vertragvom.TabIndex = 53
    '
    'IBSLabel22
    '
    Me.IBSLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel22.iBSMerkmal01 = Nothing
    Me.IBSLabel22.iBSMerkmal02 = Nothing
    Me.IBSLabel22.Location = New System.Drawing.Point(6, 121)
    Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel22.Name = "IBSLabel22"
    Me.IBSLabel22.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel22.TabIndex = 856
    Me.IBSLabel22.Text = "Telefon (AN)"
    Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'IBSLabel21
    '
    Me.IBSLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel21.iBSMerkmal01 = Nothing
    Me.IBSLabel21.iBSMerkmal02 = Nothing
    Me.IBSLabel21.Location = New System.Drawing.Point(6, 146)
    Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel21.Name = "IBSLabel21"
    Me.IBSLabel21.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel21.TabIndex = 855
    Me.IBSLabel21.Text = "eMail (AN)"
    Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'eMail
    '
    Me.eMail.AutoSize = false
    Me.eMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.eMail.iBSAutoSelect = true
    Me.eMail.iBSFNr = 0
    Me.eMail.iBSMerkmal01 = Nothing
    Me.eMail.iBSMerkmal02 = Nothing
    Me.eMail.iBSPruefStatus = Nothing
    Me.eMail.iBSSMOD_ok = false
    Me.eMail.Location = New System.Drawing.Point(131, 148)
    Me.eMail.Margin = New System.Windows.Forms.Padding(4)
    Me.eMail.MaxLength = 255
    Me.eMail.Name = "eMail"
    Me.eMail.Size = New System.Drawing.Size(275, 25)
    Me.eMail.TabIndex = 56
    UltraToolTipInfo418.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.eMail, UltraToolTipInfo418)
    Me.eMail.WordWrap = false
    '
    'Telefon
    '
    Me.Telefon.AutoSize = false
    Me.Telefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Telefon.iBSAutoSelect = true
    Me.Telefon.iBSFNr = 0
    Me.Telefon.iBSMerkmal01 = Nothing
    Me.Telefon.iBSMerkmal02 = Nothing
    Me.Telefon.iBSPruefStatus = Nothing
    Me.Telefon.iBSSMOD_ok = false
    Me.Telefon.Location = New System.Drawing.Point(131, 123)
    Me.Telefon.Margin = New System.Windows.Forms.Padding(4)
    Me.Telefon.MaxLength = 255
    Me.Telefon.Name = "Telefon"
    Me.Telefon.Size = New System.Drawing.Size(275, 25)
    Me.Telefon.TabIndex = 55
    UltraToolTipInfo419.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Telefon, UltraToolTipInfo419)
    Me.Telefon.WordWrap = false
    '
    'Ansprechpartner
    '
    Me.Ansprechpartner.AutoSize = false
    Me.Ansprechpartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Ansprechpartner.iBSAutoSelect = true
    Me.Ansprechpartner.iBSFNr = 0
    Me.Ansprechpartner.iBSMerkmal01 = Nothing
    Me.Ansprechpartner.iBSMerkmal02 = Nothing
    Me.Ansprechpartner.iBSPruefStatus = Nothing
    Me.Ansprechpartner.iBSSMOD_ok = false
    Me.Ansprechpartner.Location = New System.Drawing.Point(131, 98)
    Me.Ansprechpartner.Margin = New System.Windows.Forms.Padding(4)
    Me.Ansprechpartner.MaxLength = 255
    Me.Ansprechpartner.Name = "Ansprechpartner"
    Me.Ansprechpartner.Size = New System.Drawing.Size(275, 25)
    Me.Ansprechpartner.TabIndex = 54
    UltraToolTipInfo420.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner, UltraToolTipInfo420)
    Me.Ansprechpartner.WordWrap = false
    '
    'IBSLabel14
    '
    Me.IBSLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel14.iBSMerkmal01 = Nothing
    Me.IBSLabel14.iBSMerkmal02 = Nothing
    Me.IBSLabel14.Location = New System.Drawing.Point(6, 98)
    Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel14.Name = "IBSLabel14"
    Me.IBSLabel14.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel14.TabIndex = 852
    Me.IBSLabel14.Text = "Kontakt (AN)"
    Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Vertragsnummer
    '
    Me.Vertragsnummer.AutoSize = false
    Me.Vertragsnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Vertragsnummer.iBSAutoSelect = true
    Me.Vertragsnummer.iBSFNr = 0
    Me.Vertragsnummer.iBSMerkmal01 = Nothing
    Me.Vertragsnummer.iBSMerkmal02 = Nothing
    Me.Vertragsnummer.iBSPruefStatus = Nothing
    Me.Vertragsnummer.iBSSMOD_ok = false
    Me.Vertragsnummer.Location = New System.Drawing.Point(131, 73)
    Me.Vertragsnummer.Margin = New System.Windows.Forms.Padding(4)
    Me.Vertragsnummer.MaxLength = 255
    Me.Vertragsnummer.Name = "Vertragsnummer"
    Me.Vertragsnummer.Size = New System.Drawing.Size(130, 25)
    Me.Vertragsnummer.TabIndex = 52
    UltraToolTipInfo421.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Vertragsnummer, UltraToolTipInfo421)
    Me.Vertragsnummer.WordWrap = false
    '
    'IBSLabel20
    '
    Me.IBSLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel20.iBSMerkmal01 = Nothing
    Me.IBSLabel20.iBSMerkmal02 = Nothing
    Me.IBSLabel20.Location = New System.Drawing.Point(6, 73)
    Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel20.Name = "IBSLabel20"
    Me.IBSLabel20.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel20.TabIndex = 851
    Me.IBSLabel20.Text = "Vertragsnummer"
    Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Bestellnummer
    '
    Me.Bestellnummer.AutoSize = false
    Me.Bestellnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Bestellnummer.iBSAutoSelect = true
    Me.Bestellnummer.iBSFNr = 0
    Me.Bestellnummer.iBSMerkmal01 = Nothing
    Me.Bestellnummer.iBSMerkmal02 = Nothing
    Me.Bestellnummer.iBSPruefStatus = Nothing
    Me.Bestellnummer.iBSSMOD_ok = false
    Me.Bestellnummer.Location = New System.Drawing.Point(131, 48)
    Me.Bestellnummer.Margin = New System.Windows.Forms.Padding(4)
    Me.Bestellnummer.MaxLength = 255
    Me.Bestellnummer.Name = "Bestellnummer"
    Me.Bestellnummer.Size = New System.Drawing.Size(275, 25)
    Me.Bestellnummer.TabIndex = 51
    UltraToolTipInfo422.ToolTipTextFormatted = "Bestellnummer des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Bestellnummer, UltraToolTipInfo422)
    Me.Bestellnummer.WordWrap = false
    '
    'IBSLabel15
    '
    Me.IBSLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel15.iBSMerkmal01 = Nothing
    Me.IBSLabel15.iBSMerkmal02 = Nothing
    Me.IBSLabel15.Location = New System.Drawing.Point(6, 48)
    Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel15.Name = "IBSLabel15"
    Me.IBSLabel15.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel15.TabIndex = 850
    Me.IBSLabel15.Text = "Bestellnummer"
    Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Leitlinien_ID
    '
    Me.Leitlinien_ID.AutoSize = false
    Me.Leitlinien_ID.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Leitlinien_ID.iBSAutoSelect = true
    Me.Leitlinien_ID.iBSFNr = 0
    Me.Leitlinien_ID.iBSMerkmal01 = Nothing
    Me.Leitlinien_ID.iBSMerkmal02 = Nothing
    Me.Leitlinien_ID.iBSPruefStatus = Nothing
    Me.Leitlinien_ID.iBSSMOD_ok = false
    Me.Leitlinien_ID.Location = New System.Drawing.Point(131, 23)
    Me.Leitlinien_ID.Margin = New System.Windows.Forms.Padding(4)
    Me.Leitlinien_ID.MaxLength = 255
    Me.Leitlinien_ID.Name = "Leitlinien_ID"
    Me.Leitlinien_ID.Size = New System.Drawing.Size(275, 25)
    Me.Leitlinien_ID.TabIndex = 50
    UltraToolTipInfo423.ToolTipTextFormatted = "Leitlinien ID des AG für XRechnungen."
    Me.UTOOLTIP.SetUltraToolTip(Me.Leitlinien_ID, UltraToolTipInfo423)
    Me.Leitlinien_ID.WordWrap = false
    '
    'IBSLabel13
    '
    Me.IBSLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel13.iBSMerkmal01 = Nothing
    Me.IBSLabel13.iBSMerkmal02 = Nothing
    Me.IBSLabel13.Location = New System.Drawing.Point(6, 23)
    Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.IBSLabel13.Name = "IBSLabel13"
    Me.IBSLabel13.Size = New System.Drawing.Size(120, 25)
    Me.IBSLabel13.TabIndex = 849
    Me.IBSLabel13.Text = "Leitlinien-ID"
    Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'B_BAUENDE
    '
    Me.B_BAUENDE.Image = My.Resources.Resources.about_161
    Me.B_BAUENDE.Location = New System.Drawing.Point(693, 96)
    Me.B_BAUENDE.Name = "B_BAUENDE"
    Me.B_BAUENDE.Size = New System.Drawing.Size(27, 25)
    Me.B_BAUENDE.TabIndex = 841
    UltraToolTipInfo424.ToolTipText = "Anzeigen des Monatskalenders (mit Kalenderwochen)"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUENDE, UltraToolTipInfo424)
    Me.B_BAUENDE.UseVisualStyleBackColor = true
    '
    'B_BAUBEGINN
    '
    Me.B_BAUBEGINN.Image = My.Resources.Resources.about_161
    Me.B_BAUBEGINN.Location = New System.Drawing.Point(693, 68)
    Me.B_BAUBEGINN.Name = "B_BAUBEGINN"
    Me.B_BAUBEGINN.Size = New System.Drawing.Size(27, 25)
    Me.B_BAUBEGINN.TabIndex = 840
    UltraToolTipInfo425.ToolTipText = "Anzeigen des Monatskalenders (mit Kalenderwochen)"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUBEGINN, UltraToolTipInfo425)
    Me.B_BAUBEGINN.UseVisualStyleBackColor = true
    '
    'B_AUFTRAGVOM
    '
    Me.B_AUFTRAGVOM.Image = My.Resources.Resources.about_161
    Me.B_AUFTRAGVOM.Location = New System.Drawing.Point(693, 40)
    Me.B_AUFTRAGVOM.Name = "B_AUFTRAGVOM"
    Me.B_AUFTRAGVOM.Size = New System.Drawing.Size(27, 25)
    Me.B_AUFTRAGVOM.TabIndex = 839
    UltraToolTipInfo426.ToolTipText = "Anzeigen des Monatskalenders (mit Kalenderwochen)"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_AUFTRAGVOM, UltraToolTipInfo426)
    Me.B_AUFTRAGVOM.UseVisualStyleBackColor = true
    '
    'Monatskalender
    '
    Me.Monatskalender.Location = New System.Drawing.Point(287, 78)
    Me.Monatskalender.Name = "Monatskalender"
    Me.Monatskalender.TabIndex = 838
    Me.Monatskalender.Visible = false
    '
    'CB_BRUNAL
    '
    Me.CB_BRUNAL.iBSMerkmal01 = Nothing
    Me.CB_BRUNAL.iBSMerkmal02 = Nothing
    Me.CB_BRUNAL.Location = New System.Drawing.Point(243, 70)
    Me.CB_BRUNAL.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_BRUNAL.Name = "CB_BRUNAL"
    Me.CB_BRUNAL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_BRUNAL.Size = New System.Drawing.Size(160, 25)
    Me.CB_BRUNAL.TabIndex = 836
    Me.CB_BRUNAL.Text = "Nachlass vom Brutto"
    Me.CB_BRUNAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    UltraToolTipInfo427.ToolTipText = "Aktiviert: Ein eventueller Nachlaß 1 wird vom Nettorechnungsbetrag berechnet und"& _ 
    " anschließend vom Bruttobetrag abgezogen!"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_BRUNAL, UltraToolTipInfo427)
    Me.CB_BRUNAL.UseVisualStyleBackColor = true
    Me.CB_BRUNAL.Visible = false
    '
    'IBSLabel19
    '
    Me.IBSLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.IBSLabel19.iBSMerkmal01 = Nothing
    Me.IBSLabel19.iBSMerkmal02 = Nothing
    Me.IBSLabel19.Location = New System.Drawing.Point(12, 537)
    Me.IBSLabel19.Name = "IBSLabel19"
    Me.IBSLabel19.Size = New System.Drawing.Size(125, 25)
    Me.IBSLabel19.TabIndex = 835
    Me.IBSLabel19.Text = "Briefbogen"
    Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'B_BRIEFBOGEN
    '
    Me.B_BRIEFBOGEN.Image = CType(resources.GetObject("B_BRIEFBOGEN.Image"),System.Drawing.Image)
    Me.B_BRIEFBOGEN.Location = New System.Drawing.Point(427, 537)
    Me.B_BRIEFBOGEN.Name = "B_BRIEFBOGEN"
    Me.B_BRIEFBOGEN.Size = New System.Drawing.Size(27, 25)
    Me.B_BRIEFBOGEN.TabIndex = 834
    UltraToolTipInfo428.ToolTipImage = Infragistics.Win.ToolTipImage.Info
    Me.UTOOLTIP.SetUltraToolTip(Me.B_BRIEFBOGEN, UltraToolTipInfo428)
    Me.B_BRIEFBOGEN.UseVisualStyleBackColor = true
    '
    'BRIEFBOGEN
    '
    Me.BRIEFBOGEN.AutoSize = false
    Me.BRIEFBOGEN.iBSAutoSelect = true
    Me.BRIEFBOGEN.iBSFNr = 0
    Me.BRIEFBOGEN.iBSMerkmal01 = Nothing
    Me.BRIEFBOGEN.iBSMerkmal02 = Nothing

    End Sub

#End Region


End Class
