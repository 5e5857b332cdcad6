Imports iBS.Forms
Imports iBS
Imports CYLARIA.ENTW.iBS


Partial Class GLEinstellungen
    Inherits iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim EditorButton14 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton15 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton16 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim EditorButton17 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.uteSDS_RG_KENNWORT.Name = "uteSDS_RG_KENNWORT"
        Me.uteSDS_RG_KENNWORT.Size = New System.Drawing.Size(136, 21)
        Me.uteSDS_RG_KENNWORT.TabIndex = 6
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(11, 265)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(157, 13)
        Me.IBSLabel15.TabIndex = 7
        Me.IBSLabel15.Text = "SDS-Kennwort für Rechnungen"
        '
        'uosIBS_SDS
        '
        Me.uosIBS_SDS.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosIBS_SDS.iBSHilfe_Einsprung = Nothing
        Me.uosIBS_SDS.iBSMerkmal01 = Nothing
        Me.uosIBS_SDS.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "F"
        ValueListItem1.DisplayText = "Kein Adressabgleich mit SDS"
        ValueListItem2.DataValue = "T"
        ValueListItem2.DisplayText = "Einsatz gemeinsamer Adressdaten zwischen IBS und SDS (bisherige Lösung)"
        ValueListItem3.DataValue = "A"
        ValueListItem3.DisplayText = "Einsatz gemeinsamer Adressdaten zwischen IBS und SDS (über API-Schnittstelle)"
        Me.uosIBS_SDS.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosIBS_SDS.ItemSpacingVertical = 8
        Me.uosIBS_SDS.Location = New System.Drawing.Point(14, 16)
        Me.uosIBS_SDS.Name = "uosIBS_SDS"
        Me.uosIBS_SDS.Size = New System.Drawing.Size(447, 68)
        Me.uosIBS_SDS.TabIndex = 0
        '
        'uchkSDS_ARCHIV
        '
        Me.uchkSDS_ARCHIV.Location = New System.Drawing.Point(14, 161)
        Me.uchkSDS_ARCHIV.Name = "uchkSDS_ARCHIV"
        Me.uchkSDS_ARCHIV.Size = New System.Drawing.Size(447, 20)
        Me.uchkSDS_ARCHIV.TabIndex = 3
        Me.uchkSDS_ARCHIV.Text = "Anschluss Archivsystem SDS (über API-Schnittstelle)"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(11, 203)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(318, 13)
        Me.IBSLabel1.TabIndex = 4
        Me.IBSLabel1.Text = "Pfadname auf INI-Datei SDS (benötigt, falls über API-Schnittstelle)"
        '
        'uteSDS_PFAD_INI
        '
        Me.uteSDS_PFAD_INI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.Image = My.Resources.Resources.srch_16
        Appearance21.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance21.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton14.Appearance = Appearance21
        EditorButton14.Key = "PFAD"
        Me.uteSDS_PFAD_INI.ButtonsRight.Add(EditorButton14)
        Me.uteSDS_PFAD_INI.iBSAutoSelect = False
        Me.uteSDS_PFAD_INI.iBSFNr = 0
        Me.uteSDS_PFAD_INI.iBSMerkmal01 = Nothing
        Me.uteSDS_PFAD_INI.iBSMerkmal02 = Nothing
        Me.uteSDS_PFAD_INI.iBSPruefStatus = Nothing
        Me.uteSDS_PFAD_INI.iBSSMOD_ok = False
        Me.uteSDS_PFAD_INI.Location = New System.Drawing.Point(14, 223)
        Me.uteSDS_PFAD_INI.Name = "uteSDS_PFAD_INI"
        Me.uteSDS_PFAD_INI.Size = New System.Drawing.Size(871, 21)
        Me.uteSDS_PFAD_INI.TabIndex = 5
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.grpSTARKE_Bellefen)
        Me.UltraTabPageControl13.Controls.Add(Me.IBSLabel32)
        Me.UltraTabPageControl13.Controls.Add(Me.uteSTARKE_AutoArchivVerz)
        Me.UltraTabPageControl13.Controls.Add(Me.uteSTARKE_ServerName)
        Me.UltraTabPageControl13.Controls.Add(Me.IBSLabel9)
        Me.UltraTabPageControl13.Controls.Add(Me.IBSLabel8)
        Me.UltraTabPageControl13.Controls.Add(Me.uteSTARKE_APLoaderEXE)
        Me.UltraTabPageControl13.Controls.Add(Me.uchkSTARKE_ARCHIV)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(897, 757)
        '
        'grpSTARKE_Bellefen
        '
        Me.grpSTARKE_Bellefen.Controls.Add(Me.uteSTARKE_NEMGFrGutMaske)
        Me.grpSTARKE_Bellefen.Controls.Add(Me.IBSLabel164)
        Me.grpSTARKE_Bellefen.Controls.Add(Me.uteSTARKE_AuszugMaske)
        Me.grpSTARKE_Bellefen.Controls.Add(Me.IBSLabel146)
        Me.grpSTARKE_Bellefen.Location = New System.Drawing.Point(11, 277)
        Me.grpSTARKE_Bellefen.Name = "grpSTARKE_Bellefen"
        Me.grpSTARKE_Bellefen.Size = New System.Drawing.Size(871, 271)
        Me.grpSTARKE_Bellefen.TabIndex = 18
        Me.grpSTARKE_Bellefen.TabStop = False
        Me.grpSTARKE_Bellefen.Text = "Bellefen"
        '
        'uteSTARKE_NEMGFrGutMaske
        '
        Me.uteSTARKE_NEMGFrGutMaske.iBSAutoSelect = False
        Me.uteSTARKE_NEMGFrGutMaske.iBSFNr = 0
        Me.uteSTARKE_NEMGFrGutMaske.iBSMerkmal01 = Nothing
        Me.uteSTARKE_NEMGFrGutMaske.iBSMerkmal02 = Nothing
        Me.uteSTARKE_NEMGFrGutMaske.iBSPruefStatus = Nothing
        Me.uteSTARKE_NEMGFrGutMaske.iBSSMOD_ok = False
        Me.uteSTARKE_NEMGFrGutMaske.Location = New System.Drawing.Point(222, 62)
        Me.uteSTARKE_NEMGFrGutMaske.Name = "uteSTARKE_NEMGFrGutMaske"
        Me.uteSTARKE_NEMGFrGutMaske.Size = New System.Drawing.Size(267, 21)
        Me.uteSTARKE_NEMGFrGutMaske.TabIndex = 19
        '
        'IBSLabel164
        '
        Me.IBSLabel164.AutoSize = True
        Me.IBSLabel164.iBSMerkmal01 = Nothing
        Me.IBSLabel164.iBSMerkmal02 = Nothing
        Me.IBSLabel164.Location = New System.Drawing.Point(19, 66)
        Me.IBSLabel164.Name = "IBSLabel164"
        Me.IBSLabel164.Size = New System.Drawing.Size(191, 13)
        Me.IBSLabel164.TabIndex = 18
        Me.IBSLabel164.Text = "Name der Frachtgutschriftmaske (MS=)"
        '
        'uteSTARKE_AuszugMaske
        '
        Me.uteSTARKE_AuszugMaske.iBSAutoSelect = False
        Me.uteSTARKE_AuszugMaske.iBSFNr = 0
        Me.uteSTARKE_AuszugMaske.iBSMerkmal01 = Nothing
        Me.uteSTARKE_AuszugMaske.iBSMerkmal02 = Nothing
        Me.uteSTARKE_AuszugMaske.iBSPruefStatus = Nothing
        Me.uteSTARKE_AuszugMaske.iBSSMOD_ok = False
        Me.uteSTARKE_AuszugMaske.Location = New System.Drawing.Point(222, 35)
        Me.uteSTARKE_AuszugMaske.Name = "uteSTARKE_AuszugMaske"
        Me.uteSTARKE_AuszugMaske.Size = New System.Drawing.Size(267, 21)
        Me.uteSTARKE_AuszugMaske.TabIndex = 17
        '
        'IBSLabel146
        '
        Me.IBSLabel146.AutoSize = True
        Me.IBSLabel146.iBSMerkmal01 = Nothing
        Me.IBSLabel146.iBSMerkmal02 = Nothing
        Me.IBSLabel146.Location = New System.Drawing.Point(19, 39)
        Me.IBSLabel146.Name = "IBSLabel146"
        Me.IBSLabel146.Size = New System.Drawing.Size(158, 13)
        Me.IBSLabel146.TabIndex = 16
        Me.IBSLabel146.Text = "Name der Auszugsmaske (MS=)"
        '
        'IBSLabel32
        '
        Me.IBSLabel32.AutoSize = True
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(11, 202)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(115, 13)
        Me.IBSLabel32.TabIndex = 13
        Me.IBSLabel32.Text = "Autoarchiv-Verzeichnis"
        '
        'uteSTARKE_AutoArchivVerz
        '
        Me.uteSTARKE_AutoArchivVerz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.Image = My.Resources.Resources.srch_16
        Appearance22.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance22.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton15.Appearance = Appearance22
        EditorButton15.Key = "PFAD"
        Me.uteSTARKE_AutoArchivVerz.ButtonsRight.Add(EditorButton15)
        Me.uteSTARKE_AutoArchivVerz.iBSAutoSelect = False
        Me.uteSTARKE_AutoArchivVerz.iBSFNr = 0
        Me.uteSTARKE_AutoArchivVerz.iBSMerkmal01 = Nothing
        Me.uteSTARKE_AutoArchivVerz.iBSMerkmal02 = Nothing
        Me.uteSTARKE_AutoArchivVerz.iBSPruefStatus = Nothing
        Me.uteSTARKE_AutoArchivVerz.iBSSMOD_ok = False
        Me.uteSTARKE_AutoArchivVerz.Location = New System.Drawing.Point(14, 222)
        Me.uteSTARKE_AutoArchivVerz.Name = "uteSTARKE_AutoArchivVerz"
        Me.uteSTARKE_AutoArchivVerz.Size = New System.Drawing.Size(794, 21)
        Me.uteSTARKE_AutoArchivVerz.TabIndex = 12
        '
        'uteSTARKE_ServerName
        '
        Me.uteSTARKE_ServerName.iBSAutoSelect = False
        Me.uteSTARKE_ServerName.iBSFNr = 0
        Me.uteSTARKE_ServerName.iBSMerkmal01 = Nothing
        Me.uteSTARKE_ServerName.iBSMerkmal02 = Nothing
        Me.uteSTARKE_ServerName.iBSPruefStatus = Nothing
        Me.uteSTARKE_ServerName.iBSSMOD_ok = False
        Me.uteSTARKE_ServerName.Location = New System.Drawing.Point(81, 141)
        Me.uteSTARKE_ServerName.Name = "uteSTARKE_ServerName"
        Me.uteSTARKE_ServerName.Size = New System.Drawing.Size(130, 21)
        Me.uteSTARKE_ServerName.TabIndex = 10
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(11, 145)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(64, 13)
        Me.IBSLabel9.TabIndex = 9
        Me.IBSLabel9.Text = "Servername"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(147, 13)
        Me.IBSLabel8.TabIndex = 8
        Me.IBSLabel8.Text = "Pfadname der APLoader-EXE"
        '
        'uteSTARKE_APLoaderEXE
        '
        Me.uteSTARKE_APLoaderEXE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.Image = My.Resources.Resources.srch_16
        Appearance23.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance23.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton16.Appearance = Appearance23
        EditorButton16.Key = "PFAD"
        Me.uteSTARKE_APLoaderEXE.ButtonsRight.Add(EditorButton16)
        Me.uteSTARKE_APLoaderEXE.iBSAutoSelect = False
        Me.uteSTARKE_APLoaderEXE.iBSFNr = 0
        Me.uteSTARKE_APLoaderEXE.iBSMerkmal01 = Nothing
        Me.uteSTARKE_APLoaderEXE.iBSMerkmal02 = Nothing
        Me.uteSTARKE_APLoaderEXE.iBSPruefStatus = Nothing
        Me.uteSTARKE_APLoaderEXE.iBSSMOD_ok = False
        Me.uteSTARKE_APLoaderEXE.Location = New System.Drawing.Point(11, 94)
        Me.uteSTARKE_APLoaderEXE.Name = "uteSTARKE_APLoaderEXE"
        Me.uteSTARKE_APLoaderEXE.Size = New System.Drawing.Size(794, 21)
        Me.uteSTARKE_APLoaderEXE.TabIndex = 7
        '
        'uchkSTARKE_ARCHIV
        '
        Me.uchkSTARKE_ARCHIV.Location = New System.Drawing.Point(11, 22)
        Me.uchkSTARKE_ARCHIV.Name = "uchkSTARKE_ARCHIV"
        Me.uchkSTARKE_ARCHIV.Size = New System.Drawing.Size(447, 20)
        Me.uchkSTARKE_ARCHIV.TabIndex = 6
        Me.uchkSTARKE_ARCHIV.Text = "Anschluss Archivsystem Starke"
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.uchkELO_NWBC)
        Me.UltraTabPageControl14.Controls.Add(Me.GroupBox8)
        Me.UltraTabPageControl14.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl14.Controls.Add(Me.uosELO)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(897, 757)
        '
        'uchkELO_NWBC
        '
        Me.uchkELO_NWBC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uchkELO_NWBC.Location = New System.Drawing.Point(763, 23)
        Me.uchkELO_NWBC.Name = "uchkELO_NWBC"
        Me.uchkELO_NWBC.Size = New System.Drawing.Size(122, 20)
        Me.uchkELO_NWBC.TabIndex = 12
        Me.uchkELO_NWBC.Text = "NWBC neu"
        Me.uchkELO_NWBC.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.uosELO_JavaClient)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 62)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(882, 74)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Java-Client"
        '
        'uosELO_JavaClient
        '
        Me.uosELO_JavaClient.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosELO_JavaClient.iBSHilfe_Einsprung = Nothing
        Me.uosELO_JavaClient.iBSMerkmal01 = Nothing
        Me.uosELO_JavaClient.iBSMerkmal02 = Nothing
        ValueListItem37.DataValue = "jniwrapper.elocomserver"
        ValueListItem37.DisplayText = "jniwrapper.elocomserver"
        ValueListItem38.DataValue = "ELO.enterprise"
        ValueListItem38.DisplayText = "ELO.enterprise"
        Me.uosELO_JavaClient.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem37, ValueListItem38})
        Me.uosELO_JavaClient.ItemSpacingHorizontal = 10
        Me.uosELO_JavaClient.ItemSpacingVertical = 5
        Me.uosELO_JavaClient.Location = New System.Drawing.Point(11, 33)
        Me.uosELO_JavaClient.Name = "uosELO_JavaClient"
        Me.uosELO_JavaClient.Size = New System.Drawing.Size(476, 21)
        Me.uosELO_JavaClient.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.uteElo_Regu_Mask_Id)
        Me.GroupBox3.Controls.Add(Me.uchkELO_ProtokollErweitert)
        Me.GroupBox3.Controls.Add(Me.IBSLabel166)
        Me.GroupBox3.Controls.Add(Me.btnELOCheckRestAPI)
        Me.GroupBox3.Controls.Add(Me.IBSLabel174)
        Me.GroupBox3.Controls.Add(Me.uteElo_Regu_Ordner_Id)
        Me.GroupBox3.Controls.Add(Me.uneELO_RESTtimeout)
        Me.GroupBox3.Controls.Add(Me.IBSLabel167)
        Me.GroupBox3.Controls.Add(Me.IBSLabel173)
        Me.GroupBox3.Controls.Add(Me.IBSLabel148)
        Me.GroupBox3.Controls.Add(Me.IBSLabel168)
        Me.GroupBox3.Controls.Add(Me.uteELO_RESTlang)
        Me.GroupBox3.Controls.Add(Me.IBSLabel147)
        Me.GroupBox3.Controls.Add(Me.btnELOCheckIndexServer)
        Me.GroupBox3.Controls.Add(Me.uteELO_HTTPrequest)
        Me.GroupBox3.Controls.Add(Me.IBSLabel95)
        Me.GroupBox3.Controls.Add(Me.uchkELO_IndexserverRunAs)
        Me.GroupBox3.Controls.Add(Me.uteELO_Passwort)
        Me.GroupBox3.Controls.Add(Me.IBSLabel34)
        Me.GroupBox3.Controls.Add(Me.uteELO_Benutzer)
        Me.GroupBox3.Controls.Add(Me.IBSLabel33)
        Me.GroupBox3.Controls.Add(Me.uteELO_IndexserverURL)
        Me.GroupBox3.Controls.Add(Me.IBSLabel12)
        Me.GroupBox3.Controls.Add(Me.uteELO_DokumentenVerzeichnis)
        Me.GroupBox3.Controls.Add(Me.IBSLabel11)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 142)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(882, 583)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Einstellungen bei erweiterter ELO-Funktionalität                       (Achtung: Lizenz ARCHIV/ELO muss eingetragen sein)"
        '
        'uteElo_Regu_Mask_Id
        '
        Me.uteElo_Regu_Mask_Id.iBSAutoSelect = False
        Me.uteElo_Regu_Mask_Id.iBSFNr = 0
        Me.uteElo_Regu_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteElo_Regu_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteElo_Regu_Mask_Id.iBSPruefStatus = Nothing
        Me.uteElo_Regu_Mask_Id.iBSSMOD_ok = False
        Me.uteElo_Regu_Mask_Id.Location = New System.Drawing.Point(373, 312)
        Me.uteElo_Regu_Mask_Id.Name = "uteElo_Regu_Mask_Id"
        Me.uteElo_Regu_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteElo_Regu_Mask_Id.TabIndex = 1
        '
        'uchkELO_ProtokollErweitert
        '
        Me.uchkELO_ProtokollErweitert.Location = New System.Drawing.Point(101, 195)
        Me.uchkELO_ProtokollErweitert.Name = "uchkELO_ProtokollErweitert"
        Me.uchkELO_ProtokollErweitert.Size = New System.Drawing.Size(573, 20)
        Me.uchkELO_ProtokollErweitert.TabIndex = 19
        Me.uchkELO_ProtokollErweitert.Text = "Erweiterte Protokollierung (nur für Testzwecke)"
        '
        'IBSLabel166
        '
        Me.IBSLabel166.AutoSize = True
        Me.IBSLabel166.iBSMerkmal01 = Nothing
        Me.IBSLabel166.iBSMerkmal02 = Nothing
        Me.IBSLabel166.Location = New System.Drawing.Point(319, 316)
        Me.IBSLabel166.Name = "IBSLabel166"
        Me.IBSLabel166.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel166.TabIndex = 11
        Me.IBSLabel166.Text = "Mask-Id"
        '
        'btnELOCheckRestAPI
        '
        Me.btnELOCheckRestAPI.Location = New System.Drawing.Point(680, 155)
        Me.btnELOCheckRestAPI.Name = "btnELOCheckRestAPI"
        Me.btnELOCheckRestAPI.Size = New System.Drawing.Size(196, 25)
        Me.btnELOCheckRestAPI.TabIndex = 18
        Me.btnELOCheckRestAPI.Text = "Zugriff auf Rest-API prüfen"
        Me.btnELOCheckRestAPI.UseVisualStyleBackColor = True
        '
        'IBSLabel174
        '
        Me.IBSLabel174.AutoSize = True
        Me.IBSLabel174.iBSMerkmal01 = Nothing
        Me.IBSLabel174.iBSMerkmal02 = Nothing
        Me.IBSLabel174.Location = New System.Drawing.Point(432, 159)
        Me.IBSLabel174.Name = "IBSLabel174"
        Me.IBSLabel174.Size = New System.Drawing.Size(142, 13)
        Me.IBSLabel174.TabIndex = 17
        Me.IBSLabel174.Text = "(0=Default bis 60 Sekunden)"
        '
        'uteElo_Regu_Ordner_Id
        '
        Me.uteElo_Regu_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteElo_Regu_Ordner_Id.iBSAutoSelect = False
        Me.uteElo_Regu_Ordner_Id.iBSFNr = 0
        Me.uteElo_Regu_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteElo_Regu_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteElo_Regu_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteElo_Regu_Ordner_Id.iBSSMOD_ok = False
        Me.uteElo_Regu_Ordner_Id.Location = New System.Drawing.Point(221, 312)
        Me.uteElo_Regu_Ordner_Id.Name = "uteElo_Regu_Ordner_Id"
        Me.uteElo_Regu_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteElo_Regu_Ordner_Id.TabIndex = 0
        '
        'cmnuELO
        '
        Me.cmnuELO.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiELOOrdnerAnzeigen, Me.tsmiOrdnernameIndexserver, Me.tsmiOrdnernameRestAPI})
        Me.cmnuELO.Name = "cmnuELO"
        Me.cmnuELO.Size = New System.Drawing.Size(232, 70)
        '
        'tsmiELOOrdnerAnzeigen
        '
        Me.tsmiELOOrdnerAnzeigen.Name = "tsmiELOOrdnerAnzeigen"
        Me.tsmiELOOrdnerAnzeigen.Size = New System.Drawing.Size(231, 22)
        Me.tsmiELOOrdnerAnzeigen.Text = "Ordner in ELO anzeigen"
        '
        'tsmiOrdnernameIndexserver
        '
        Me.tsmiOrdnernameIndexserver.Name = "tsmiOrdnernameIndexserver"
        Me.tsmiOrdnernameIndexserver.Size = New System.Drawing.Size(231, 22)
        Me.tsmiOrdnernameIndexserver.Text = "Ordnername über Indexserver"
        '
        'tsmiOrdnernameRestAPI
        '
        Me.tsmiOrdnernameRestAPI.Name = "tsmiOrdnernameRestAPI"
        Me.tsmiOrdnernameRestAPI.Size = New System.Drawing.Size(231, 22)
        Me.tsmiOrdnernameRestAPI.Text = "Ordnername über Rest-API"
        '
        'uneELO_RESTtimeout
        '
        Me.uneELO_RESTtimeout.FormatString = "0"
        Me.uneELO_RESTtimeout.iBSAutoSelect = False
        Me.uneELO_RESTtimeout.iBSFNr = 0
        Me.uneELO_RESTtimeout.iBSMerkmal01 = Nothing
        Me.uneELO_RESTtimeout.iBSMerkmal02 = Nothing
        Me.uneELO_RESTtimeout.iBSPruefStatus = Nothing
        Me.uneELO_RESTtimeout.iBSSMOD_ok = False
        Me.uneELO_RESTtimeout.Location = New System.Drawing.Point(365, 155)
        Me.uneELO_RESTtimeout.MaskInput = "nn"
        Me.uneELO_RESTtimeout.MaxValue = 60
        Me.uneELO_RESTtimeout.MinValue = 0
        Me.uneELO_RESTtimeout.Name = "uneELO_RESTtimeout"
        Me.uneELO_RESTtimeout.Nullable = True
        Me.uneELO_RESTtimeout.Size = New System.Drawing.Size(43, 21)
        Me.uneELO_RESTtimeout.TabIndex = 16
        '
        'IBSLabel167
        '
        Me.IBSLabel167.AutoSize = True
        Me.IBSLabel167.iBSMerkmal01 = Nothing
        Me.IBSLabel167.iBSMerkmal02 = Nothing
        Me.IBSLabel167.Location = New System.Drawing.Point(164, 316)
        Me.IBSLabel167.Name = "IBSLabel167"
        Me.IBSLabel167.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel167.TabIndex = 9
        Me.IBSLabel167.Text = "Ordner-Id"
        '
        'IBSLabel173
        '
        Me.IBSLabel173.AutoSize = True
        Me.IBSLabel173.iBSMerkmal01 = Nothing
        Me.IBSLabel173.iBSMerkmal02 = Nothing
        Me.IBSLabel173.Location = New System.Drawing.Point(309, 159)
        Me.IBSLabel173.Name = "IBSLabel173"
        Me.IBSLabel173.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel173.TabIndex = 15
        Me.IBSLabel173.Text = "Timeout"
        '
        'IBSLabel148
        '
        Me.IBSLabel148.AutoSize = True
        Me.IBSLabel148.iBSMerkmal01 = Nothing
        Me.IBSLabel148.iBSMerkmal02 = Nothing
        Me.IBSLabel148.Location = New System.Drawing.Point(174, 159)
        Me.IBSLabel148.Name = "IBSLabel148"
        Me.IBSLabel148.Size = New System.Drawing.Size(65, 13)
        Me.IBSLabel148.TabIndex = 14
        Me.IBSLabel148.Text = "(Default=de)"
        '
        'IBSLabel168
        '
        Me.IBSLabel168.AutoSize = True
        Me.IBSLabel168.iBSMerkmal01 = Nothing
        Me.IBSLabel168.iBSMerkmal02 = Nothing
        Me.IBSLabel168.Location = New System.Drawing.Point(8, 316)
        Me.IBSLabel168.Name = "IBSLabel168"
        Me.IBSLabel168.Size = New System.Drawing.Size(150, 13)
        Me.IBSLabel168.TabIndex = 8
        Me.IBSLabel168.Text = "Regulierungsschreiben (Avise)"
        '
        'uteELO_RESTlang
        '
        Me.uteELO_RESTlang.iBSAutoSelect = True
        Me.uteELO_RESTlang.iBSFNr = 0
        Me.uteELO_RESTlang.iBSMerkmal01 = Nothing
        Me.uteELO_RESTlang.iBSMerkmal02 = Nothing
        Me.uteELO_RESTlang.iBSPruefStatus = Nothing
        Me.uteELO_RESTlang.iBSSMOD_ok = False
        Me.uteELO_RESTlang.Location = New System.Drawing.Point(101, 155)
        Me.uteELO_RESTlang.Name = "uteELO_RESTlang"
        Me.uteELO_RESTlang.ShowOverflowIndicator = True
        Me.uteELO_RESTlang.Size = New System.Drawing.Size(48, 21)
        Me.uteELO_RESTlang.TabIndex = 13
        '
        'IBSLabel147
        '
        Me.IBSLabel147.AutoSize = True
        Me.IBSLabel147.iBSMerkmal01 = Nothing
        Me.IBSLabel147.iBSMerkmal02 = Nothing
        Me.IBSLabel147.Location = New System.Drawing.Point(34, 159)
        Me.IBSLabel147.Name = "IBSLabel147"
        Me.IBSLabel147.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel147.TabIndex = 12
        Me.IBSLabel147.Text = "Sprache"
        '
        'btnELOCheckIndexServer
        '
        Me.btnELOCheckIndexServer.Location = New System.Drawing.Point(680, 53)
        Me.btnELOCheckIndexServer.Name = "btnELOCheckIndexServer"
        Me.btnELOCheckIndexServer.Size = New System.Drawing.Size(196, 25)
        Me.btnELOCheckIndexServer.TabIndex = 11
        Me.btnELOCheckIndexServer.Text = "Zugriff auf Indexserver prüfen"
        Me.btnELOCheckIndexServer.UseVisualStyleBackColor = True
        '
        'uteELO_HTTPrequest
        '
        Me.uteELO_HTTPrequest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteELO_HTTPrequest.iBSAutoSelect = True
        Me.uteELO_HTTPrequest.iBSFNr = 0
        Me.uteELO_HTTPrequest.iBSMerkmal01 = Nothing
        Me.uteELO_HTTPrequest.iBSMerkmal02 = Nothing
        Me.uteELO_HTTPrequest.iBSPruefStatus = Nothing
        Me.uteELO_HTTPrequest.iBSSMOD_ok = False
        Me.uteELO_HTTPrequest.Location = New System.Drawing.Point(101, 128)
        Me.uteELO_HTTPrequest.Name = "uteELO_HTTPrequest"
        Me.uteELO_HTTPrequest.ShowOverflowIndicator = True
        Me.uteELO_HTTPrequest.Size = New System.Drawing.Size(775, 21)
        Me.uteELO_HTTPrequest.TabIndex = 9
        '
        'IBSLabel95
        '
        Me.IBSLabel95.AutoSize = True
        Me.IBSLabel95.iBSMerkmal01 = Nothing
        Me.IBSLabel95.iBSMerkmal02 = Nothing
        Me.IBSLabel95.Location = New System.Drawing.Point(8, 132)
        Me.IBSLabel95.Name = "IBSLabel95"
        Me.IBSLabel95.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel95.TabIndex = 10
        Me.IBSLabel95.Text = "REST-API"
        '
        'uchkELO_IndexserverRunAs
        '
        Me.uchkELO_IndexserverRunAs.Location = New System.Drawing.Point(101, 84)
        Me.uchkELO_IndexserverRunAs.Name = "uchkELO_IndexserverRunAs"
        Me.uchkELO_IndexserverRunAs.Size = New System.Drawing.Size(605, 20)
        Me.uchkELO_IndexserverRunAs.TabIndex = 8
        Me.uchkELO_IndexserverRunAs.Text = "Indexserver mit Kennung aus dem Benutzersatz oder des System-Benutzers ausführen " & _
            "(RunAs)"
        '
        'uteELO_Passwort
        '
        Me.uteELO_Passwort.iBSAutoSelect = True
        Me.uteELO_Passwort.iBSFNr = 0
        Me.uteELO_Passwort.iBSMerkmal01 = Nothing
        Me.uteELO_Passwort.iBSMerkmal02 = Nothing
        Me.uteELO_Passwort.iBSPruefStatus = Nothing
        Me.uteELO_Passwort.iBSSMOD_ok = False
        Me.uteELO_Passwort.Location = New System.Drawing.Point(380, 53)
        Me.uteELO_Passwort.Name = "uteELO_Passwort"
        Me.uteELO_Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteELO_Passwort.ShowOverflowIndicator = True
        Me.uteELO_Passwort.Size = New System.Drawing.Size(141, 21)
        Me.uteELO_Passwort.TabIndex = 2
        '
        'IBSLabel34
        '
        Me.IBSLabel34.AutoSize = True
        Me.IBSLabel34.iBSMerkmal01 = Nothing
        Me.IBSLabel34.iBSMerkmal02 = Nothing
        Me.IBSLabel34.Location = New System.Drawing.Point(324, 57)
        Me.IBSLabel34.Name = "IBSLabel34"
        Me.IBSLabel34.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel34.TabIndex = 7
        Me.IBSLabel34.Text = "Passwort"
        '
        'uteELO_Benutzer
        '
        Me.uteELO_Benutzer.iBSAutoSelect = True
        Me.uteELO_Benutzer.iBSFNr = 0
        Me.uteELO_Benutzer.iBSMerkmal01 = Nothing
        Me.uteELO_Benutzer.iBSMerkmal02 = Nothing
        Me.uteELO_Benutzer.iBSPruefStatus = Nothing
        Me.uteELO_Benutzer.iBSSMOD_ok = False
        Me.uteELO_Benutzer.Location = New System.Drawing.Point(177, 53)
        Me.uteELO_Benutzer.Name = "uteELO_Benutzer"
        Me.uteELO_Benutzer.ShowOverflowIndicator = True
        Me.uteELO_Benutzer.Size = New System.Drawing.Size(141, 21)
        Me.uteELO_Benutzer.TabIndex = 1
        '
        'IBSLabel33
        '
        Me.IBSLabel33.AutoSize = True
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(98, 57)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(73, 13)
        Me.IBSLabel33.TabIndex = 5
        Me.IBSLabel33.Text = "ELO-Benutzer"
        '
        'uteELO_IndexserverURL
        '
        Me.uteELO_IndexserverURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteELO_IndexserverURL.iBSAutoSelect = True
        Me.uteELO_IndexserverURL.iBSFNr = 0
        Me.uteELO_IndexserverURL.iBSMerkmal01 = Nothing
        Me.uteELO_IndexserverURL.iBSMerkmal02 = Nothing
        Me.uteELO_IndexserverURL.iBSPruefStatus = Nothing
        Me.uteELO_IndexserverURL.iBSSMOD_ok = False
        Me.uteELO_IndexserverURL.Location = New System.Drawing.Point(101, 26)
        Me.uteELO_IndexserverURL.Name = "uteELO_IndexserverURL"
        Me.uteELO_IndexserverURL.ShowOverflowIndicator = True
        Me.uteELO_IndexserverURL.Size = New System.Drawing.Size(775, 21)
        Me.uteELO_IndexserverURL.TabIndex = 0
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(8, 30)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(87, 13)
        Me.IBSLabel12.TabIndex = 3
        Me.IBSLabel12.Text = "Indexserver-URL"
        '
        'uteELO_DokumentenVerzeichnis
        '
        Me.uteELO_DokumentenVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.Image = My.Resources.Resources.srch_16
        EditorButton17.Appearance = Appearance24
        EditorButton17.Key = "PFAD"
        Me.uteELO_DokumentenVerzeichnis.ButtonsRight.Add(EditorButton17)
        Me.uteELO_DokumentenVerzeichnis.iBSAutoSelect = True
        Me.uteELO_DokumentenVerzeichnis.iBSFNr = 0
        Me.uteELO_DokumentenVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteELO_DokumentenVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteELO_DokumentenVerzeichnis.iBSPruefStatus = Nothing
        Me.uteELO_DokumentenVerzeichnis.iBSSMOD_ok = False
        Me.uteELO_DokumentenVerzeichnis.Location = New System.Drawing.Point(8, 256)
        Me.uteELO_DokumentenVerzeichnis.Name = "uteELO_DokumentenVerzeichnis"
        Me.uteELO_DokumentenVerzeichnis.ShowOverflowIndicator = True
        Me.uteELO_DokumentenVerzeichnis.Size = New System.Drawing.Size(868, 21)
        Me.uteELO_DokumentenVerzeichnis.TabIndex = 3
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(8, 240)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(141, 13)
        Me.IBSLabel11.TabIndex = 2
        Me.IBSLabel11.Text = "Verzeichnis mit Dokumenten"
        '
        'uosELO
        '
        Me.uosELO.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosELO.iBSHilfe_Einsprung = Nothing
        Me.uosELO.iBSMerkmal01 = Nothing
        Me.uosELO.iBSMerkmal02 = Nothing
        ValueListItem39.DataValue = "NEIN"
        ValueListItem39.DisplayText = "kein Anschluss ELO"
        ValueListItem40.DataValue = "PROFESSIONAL"
        ValueListItem40.DisplayText = "ELO.professional"
        ValueListItem41.DataValue = "OFFICE"
        ValueListItem41.DisplayText = "ELO.office"
        Me.uosELO.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem39, ValueListItem40, ValueListItem41})
        Me.uosELO.ItemSpacingHorizontal = 10
        Me.uosELO.ItemSpacingVertical = 5
        Me.uosELO.Location = New System.Drawing.Point(11, 22)
        Me.uosELO.Name = "uosELO"
        Me.uosELO.Size = New System.Drawing.Size(476, 21)
        Me.uosELO.TabIndex = 0
        '
        'UltraTabPageControl17
        '
        Me.UltraTabPageControl17.Controls.Add(Me.grpEloKundeStempel)
        Me.UltraTabPageControl17.Controls.Add(Me.GroupBox7)
        Me.UltraTabPageControl17.Controls.Add(Me.GroupBox6)
        Me.UltraTabPageControl17.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl17.Name = "UltraTabPageControl17"
        Me.UltraTabPageControl17.Size = New System.Drawing.Size(897, 757)
        '
        'grpEloKundeStempel
        '
        Me.grpEloKundeStempel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEloKundeStempel.Controls.Add(Me.uneEloKundeStempelRebuFibuY)
        Me.grpEloKundeStempel.Controls.Add(Me.uneEloKundeStempelRebuFibuX)
        Me.grpEloKundeStempel.Controls.Add(Me.uteEloKundeStempelRebuFibu)
        Me.grpEloKundeStempel.Controls.Add(Me.lblEloKundeStempelRebuFibu)
        Me.grpEloKundeStempel.Controls.Add(Me.uneEloKundeStempelBezahltY)
        Me.grpEloKundeStempel.Controls.Add(Me.uneEloKundeStempelBezahltX)
        Me.grpEloKundeStempel.Controls.Add(Me.IBSLabel50)
        Me.grpEloKundeStempel.Controls.Add(Me.IBSLabel49)
        Me.grpEloKundeStempel.Controls.Add(Me.IBSLabel48)
        Me.grpEloKundeStempel.Controls.Add(Me.uteEloKundeStempelBezahlt)
        Me.grpEloKundeStempel.Controls.Add(Me.IBSLabel47)
        Me.grpEloKundeStempel.Location = New System.Drawing.Point(3, 260)
        Me.grpEloKundeStempel.Name = "grpEloKundeStempel"
        Me.grpEloKundeStempel.Size = New System.Drawing.Size(882, 465)
        Me.grpEloKundeStempel.TabIndex = 4
        Me.grpEloKundeStempel.TabStop = False
        Me.grpEloKundeStempel.Text = "ELO-Textstempel"
        '
        'uneEloKundeStempelRebuFibuY
        '
        Me.uneEloKundeStempelRebuFibuY.FormatString = "0"
        Me.uneEloKundeStempelRebuFibuY.iBSAutoSelect = False
        Me.uneEloKundeStempelRebuFibuY.iBSFNr = 0
        Me.uneEloKundeStempelRebuFibuY.iBSMerkmal01 = Nothing
        Me.uneEloKundeStempelRebuFibuY.iBSMerkmal02 = Nothing
        Me.uneEloKundeStempelRebuFibuY.iBSPruefStatus = Nothing
        Me.uneEloKundeStempelRebuFibuY.iBSSMOD_ok = False
        Me.uneEloKundeStempelRebuFibuY.Location = New System.Drawing.Point(391, 53)
        Me.uneEloKundeStempelRebuFibuY.MaskInput = "nnn"
        Me.uneEloKundeStempelRebuFibuY.MaxValue = 999
        Me.uneEloKundeStempelRebuFibuY.MinValue = 0
        Me.uneEloKundeStempelRebuFibuY.Name = "uneEloKundeStempelRebuFibuY"
        Me.uneEloKundeStempelRebuFibuY.Nullable = True
        Me.uneEloKundeStempelRebuFibuY.Size = New System.Drawing.Size(50, 21)
        Me.uneEloKundeStempelRebuFibuY.TabIndex = 19
        '
        'uneEloKundeStempelRebuFibuX
        '
        Me.uneEloKundeStempelRebuFibuX.FormatString = "0"
        Me.uneEloKundeStempelRebuFibuX.iBSAutoSelect = False
        Me.uneEloKundeStempelRebuFibuX.iBSFNr = 0
        Me.uneEloKundeStempelRebuFibuX.iBSMerkmal01 = Nothing
        Me.uneEloKundeStempelRebuFibuX.iBSMerkmal02 = Nothing
        Me.uneEloKundeStempelRebuFibuX.iBSPruefStatus = Nothing
        Me.uneEloKundeStempelRebuFibuX.iBSSMOD_ok = False
        Me.uneEloKundeStempelRebuFibuX.Location = New System.Drawing.Point(308, 53)
        Me.uneEloKundeStempelRebuFibuX.MaskInput = "nnn"
        Me.uneEloKundeStempelRebuFibuX.MaxValue = 999
        Me.uneEloKundeStempelRebuFibuX.MinValue = 0
        Me.uneEloKundeStempelRebuFibuX.Name = "uneEloKundeStempelRebuFibuX"
        Me.uneEloKundeStempelRebuFibuX.Nullable = True
        Me.uneEloKundeStempelRebuFibuX.Size = New System.Drawing.Size(50, 21)
        Me.uneEloKundeStempelRebuFibuX.TabIndex = 18
        '
        'uteEloKundeStempelRebuFibu
        '
        Me.uteEloKundeStempelRebuFibu.iBSAutoSelect = False
        Me.uteEloKundeStempelRebuFibu.iBSFNr = 0
        Me.uteEloKundeStempelRebuFibu.iBSMerkmal01 = Nothing
        Me.uteEloKundeStempelRebuFibu.iBSMerkmal02 = Nothing
        Me.uteEloKundeStempelRebuFibu.iBSPruefStatus = Nothing
        Me.uteEloKundeStempelRebuFibu.iBSSMOD_ok = False
        Me.uteEloKundeStempelRebuFibu.Location = New System.Drawing.Point(153, 53)
        Me.uteEloKundeStempelRebuFibu.Name = "uteEloKundeStempelRebuFibu"
        Me.uteEloKundeStempelRebuFibu.Size = New System.Drawing.Size(136, 21)
        Me.uteEloKundeStempelRebuFibu.TabIndex = 17
        '
        'lblEloKundeStempelRebuFibu
        '
        Me.lblEloKundeStempelRebuFibu.AutoSize = True
        Me.lblEloKundeStempelRebuFibu.iBSMerkmal01 = Nothing
        Me.lblEloKundeStempelRebuFibu.iBSMerkmal02 = Nothing
        Me.lblEloKundeStempelRebuFibu.Location = New System.Drawing.Point(22, 57)
        Me.lblEloKundeStempelRebuFibu.Name = "lblEloKundeStempelRebuFibu"
        Me.lblEloKundeStempelRebuFibu.Size = New System.Drawing.Size(103, 13)
        Me.lblEloKundeStempelRebuFibu.TabIndex = 16
        Me.lblEloKundeStempelRebuFibu.Text = "Rebu->Fibu-Stempel"
        '
        'uneEloKundeStempelBezahltY
        '
        Me.uneEloKundeStempelBezahltY.FormatString = "0"
        Me.uneEloKundeStempelBezahltY.iBSAutoSelect = False
        Me.uneEloKundeStempelBezahltY.iBSFNr = 0
        Me.uneEloKundeStempelBezahltY.iBSMerkmal01 = Nothing
        Me.uneEloKundeStempelBezahltY.iBSMerkmal02 = Nothing
        Me.uneEloKundeStempelBezahltY.iBSPruefStatus = Nothing
        Me.uneEloKundeStempelBezahltY.iBSSMOD_ok = False
        Me.uneEloKundeStempelBezahltY.Location = New System.Drawing.Point(391, 26)
        Me.uneEloKundeStempelBezahltY.MaskInput = "nnn"
        Me.uneEloKundeStempelBezahltY.MaxValue = 999
        Me.uneEloKundeStempelBezahltY.MinValue = 0
        Me.uneEloKundeStempelBezahltY.Name = "uneEloKundeStempelBezahltY"
        Me.uneEloKundeStempelBezahltY.Nullable = True
        Me.uneEloKundeStempelBezahltY.Size = New System.Drawing.Size(50, 21)
        Me.uneEloKundeStempelBezahltY.TabIndex = 15
        '
        'uneEloKundeStempelBezahltX
        '
        Me.uneEloKundeStempelBezahltX.FormatString = "0"
        Me.uneEloKundeStempelBezahltX.iBSAutoSelect = False
        Me.uneEloKundeStempelBezahltX.iBSFNr = 0
        Me.uneEloKundeStempelBezahltX.iBSMerkmal01 = Nothing
        Me.uneEloKundeStempelBezahltX.iBSMerkmal02 = Nothing
        Me.uneEloKundeStempelBezahltX.iBSPruefStatus = Nothing
        Me.uneEloKundeStempelBezahltX.iBSSMOD_ok = False
        Me.uneEloKundeStempelBezahltX.Location = New System.Drawing.Point(308, 26)
        Me.uneEloKundeStempelBezahltX.MaskInput = "nnn"
        Me.uneEloKundeStempelBezahltX.MaxValue = 999
        Me.uneEloKundeStempelBezahltX.MinValue = 0
        Me.uneEloKundeStempelBezahltX.Name = "uneEloKundeStempelBezahltX"
        Me.uneEloKundeStempelBezahltX.Nullable = True
        Me.uneEloKundeStempelBezahltX.Size = New System.Drawing.Size(50, 21)
        Me.uneEloKundeStempelBezahltX.TabIndex = 14
        '
        'IBSLabel50
        '
        Me.IBSLabel50.AutoSize = True
        Me.IBSLabel50.iBSMerkmal01 = Nothing
        Me.IBSLabel50.iBSMerkmal02 = Nothing
        Me.IBSLabel50.Location = New System.Drawing.Point(389, 0)
        Me.IBSLabel50.Name = "IBSLabel50"
        Me.IBSLabel50.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel50.TabIndex = 13
        Me.IBSLabel50.Text = "y-Position"
        '
        'IBSLabel49
        '
        Me.IBSLabel49.AutoSize = True
        Me.IBSLabel49.iBSMerkmal01 = Nothing
        Me.IBSLabel49.iBSMerkmal02 = Nothing
        Me.IBSLabel49.Location = New System.Drawing.Point(305, 0)
        Me.IBSLabel49.Name = "IBSLabel49"
        Me.IBSLabel49.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel49.TabIndex = 12
        Me.IBSLabel49.Text = "x-Position"
        '
        'IBSLabel48
        '
        Me.IBSLabel48.AutoSize = True
        Me.IBSLabel48.iBSMerkmal01 = Nothing
        Me.IBSLabel48.iBSMerkmal02 = Nothing
        Me.IBSLabel48.Location = New System.Drawing.Point(150, 0)
        Me.IBSLabel48.Name = "IBSLabel48"
        Me.IBSLabel48.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel48.TabIndex = 11
        Me.IBSLabel48.Text = "Stempelname"
        '
        'uteEloKundeStempelBezahlt
        '
        Me.uteEloKundeStempelBezahlt.iBSAutoSelect = False
        Me.uteEloKundeStempelBezahlt.iBSFNr = 0
        Me.uteEloKundeStempelBezahlt.iBSMerkmal01 = Nothing
        Me.uteEloKundeStempelBezahlt.iBSMerkmal02 = Nothing
        Me.uteEloKundeStempelBezahlt.iBSPruefStatus = Nothing
        Me.uteEloKundeStempelBezahlt.iBSSMOD_ok = False
        Me.uteEloKundeStempelBezahlt.Location = New System.Drawing.Point(153, 26)
        Me.uteEloKundeStempelBezahlt.Name = "uteEloKundeStempelBezahlt"
        Me.uteEloKundeStempelBezahlt.Size = New System.Drawing.Size(136, 21)
        Me.uteEloKundeStempelBezahlt.TabIndex = 10
        '
        'IBSLabel47
        '
        Me.IBSLabel47.AutoSize = True
        Me.IBSLabel47.iBSMerkmal01 = Nothing
        Me.IBSLabel47.iBSMerkmal02 = Nothing
        Me.IBSLabel47.Location = New System.Drawing.Point(22, 30)
        Me.IBSLabel47.Name = "IBSLabel47"
        Me.IBSLabel47.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel47.TabIndex = 9
        Me.IBSLabel47.Text = "Bezahlt-Stempel"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.panEloRentezo)
        Me.GroupBox7.Controls.Add(Me.panEloSoldevel)
        Me.GroupBox7.Controls.Add(Me.uteEloKundeEINRNG_Mask_Id)
        Me.GroupBox7.Controls.Add(Me.IBSLabel41)
    End Sub

End Class
