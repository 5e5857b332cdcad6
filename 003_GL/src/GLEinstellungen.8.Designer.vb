Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab22 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab23 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab24 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab25 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab27 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLEinstellungen))
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Empfänger-CC"
        Me.uteSMTP_TestAn.Location = New System.Drawing.Point(169, 47)
        Me.uteSMTP_TestAn.Name = "uteSMTP_TestAn"
        Me.uteSMTP_TestAn.ShowOverflowIndicator = True
        Me.uteSMTP_TestAn.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_TestAn.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Empfänger-Adresse"
        '
        'grpEmail
        '
        Me.grpEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEmail.Controls.Add(Me.uchkSMTP_EnableSsl)
        Me.grpEmail.Controls.Add(Me.IBSuLabel1)
        Me.grpEmail.Controls.Add(Me.uchkSMTP_AuthentifizierungAusADUSER)
        Me.grpEmail.Controls.Add(Me.uteSMTP_Passwort)
        Me.grpEmail.Controls.Add(Me.uteSMTP_Benutzer)
        Me.grpEmail.Controls.Add(Me.uchkSMTP_Sicherheit)
        Me.grpEmail.Controls.Add(Me.uteSMTP_Port)
        Me.grpEmail.Controls.Add(Me.uteSMTP_Server)
        Me.grpEmail.Controls.Add(Me.uteSMTP_EAdresse)
        Me.grpEmail.Controls.Add(Me.uteSMTP_EName)
        Me.grpEmail.Controls.Add(Me.lblSMTPBenutzer)
        Me.grpEmail.Controls.Add(Me.lblSMTPPasswort)
        Me.grpEmail.Controls.Add(Me.lblSMTPPort)
        Me.grpEmail.Controls.Add(Me.lblSMTPServer)
        Me.grpEmail.Controls.Add(Me.lblEName)
        Me.grpEmail.Controls.Add(Me.lblEAdresse)
        Me.grpEmail.Controls.Add(Me.lblAbsender)
        Me.grpEmail.Location = New System.Drawing.Point(3, 3)
        Me.grpEmail.Name = "grpEmail"
        Me.grpEmail.Size = New System.Drawing.Size(879, 290)
        Me.grpEmail.TabIndex = 14
        Me.grpEmail.TabStop = False
        Me.grpEmail.Text = "Email-Versand"
        '
        'uchkSMTP_EnableSsl
        '
        Me.uchkSMTP_EnableSsl.Location = New System.Drawing.Point(21, 145)
        Me.uchkSMTP_EnableSsl.Name = "uchkSMTP_EnableSsl"
        Me.uchkSMTP_EnableSsl.Size = New System.Drawing.Size(445, 20)
        Me.uchkSMTP_EnableSsl.TabIndex = 32
        Me.uchkSMTP_EnableSsl.Text = "Verschlüsselung: STARTTLS"
        '
        'IBSuLabel1
        '
        Appearance81.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSuLabel1.Appearance = Appearance81
        Me.IBSuLabel1.Location = New System.Drawing.Point(482, 19)
        Me.IBSuLabel1.Name = "IBSuLabel1"
        Me.IBSuLabel1.Size = New System.Drawing.Size(267, 48)
        Me.IBSuLabel1.TabIndex = 31
        Me.IBSuLabel1.Text = "Ist im Benutzer der Bearbeitername oder Name und die Emailadresse des Bearbeiters" & _
            " hinterlegt, werden diese Daten als Absender verwendet."
        '
        'uchkSMTP_AuthentifizierungAusADUSER
        '
        Me.uchkSMTP_AuthentifizierungAusADUSER.Location = New System.Drawing.Point(482, 204)
        Me.uchkSMTP_AuthentifizierungAusADUSER.Name = "uchkSMTP_AuthentifizierungAusADUSER"
        Me.uchkSMTP_AuthentifizierungAusADUSER.Size = New System.Drawing.Size(224, 48)
        Me.uchkSMTP_AuthentifizierungAusADUSER.TabIndex = 29
        Me.uchkSMTP_AuthentifizierungAusADUSER.Text = "Authentifizierung aus Benutzer bevorzugen"
        '
        'uteSMTP_Passwort
        '
        Me.uteSMTP_Passwort.Location = New System.Drawing.Point(169, 231)
        Me.uteSMTP_Passwort.Name = "uteSMTP_Passwort"
        Me.uteSMTP_Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteSMTP_Passwort.ShowOverflowIndicator = True
        Me.uteSMTP_Passwort.Size = New System.Drawing.Size(100, 21)
        Me.uteSMTP_Passwort.TabIndex = 27
        '
        'uteSMTP_Benutzer
        '
        Me.uteSMTP_Benutzer.Location = New System.Drawing.Point(169, 204)
        Me.uteSMTP_Benutzer.Name = "uteSMTP_Benutzer"
        Me.uteSMTP_Benutzer.ShowOverflowIndicator = True
        Me.uteSMTP_Benutzer.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_Benutzer.TabIndex = 26
        '
        'uchkSMTP_Sicherheit
        '
        Me.uchkSMTP_Sicherheit.Location = New System.Drawing.Point(21, 179)
        Me.uchkSMTP_Sicherheit.Name = "uchkSMTP_Sicherheit"
        Me.uchkSMTP_Sicherheit.Size = New System.Drawing.Size(445, 20)
        Me.uchkSMTP_Sicherheit.TabIndex = 25
        Me.uchkSMTP_Sicherheit.Text = "Der Postausgangsserver (SMTP) erfordert Authentifizierung"
        '
        'uteSMTP_Port
        '
        Me.uteSMTP_Port.Location = New System.Drawing.Point(169, 109)
        Me.uteSMTP_Port.Name = "uteSMTP_Port"
        Me.uteSMTP_Port.Size = New System.Drawing.Size(45, 21)
        Me.uteSMTP_Port.TabIndex = 24
        '
        'uteSMTP_Server
        '
        Me.uteSMTP_Server.Location = New System.Drawing.Point(169, 82)
        Me.uteSMTP_Server.Name = "uteSMTP_Server"
        Me.uteSMTP_Server.ShowOverflowIndicator = True
        Me.uteSMTP_Server.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_Server.TabIndex = 23
        '
        'uteSMTP_EAdresse
        '
        Me.uteSMTP_EAdresse.Location = New System.Drawing.Point(169, 46)
        Me.uteSMTP_EAdresse.Name = "uteSMTP_EAdresse"
        Me.uteSMTP_EAdresse.ShowOverflowIndicator = True
        Me.uteSMTP_EAdresse.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_EAdresse.TabIndex = 22
        '
        'uteSMTP_EName
        '
        Me.uteSMTP_EName.Location = New System.Drawing.Point(169, 19)
        Me.uteSMTP_EName.Name = "uteSMTP_EName"
        Me.uteSMTP_EName.ShowOverflowIndicator = True
        Me.uteSMTP_EName.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_EName.TabIndex = 21
        '
        'lblSMTPBenutzer
        '
        Me.lblSMTPBenutzer.AutoSize = True
        Me.lblSMTPBenutzer.Location = New System.Drawing.Point(111, 208)
        Me.lblSMTPBenutzer.Name = "lblSMTPBenutzer"
        Me.lblSMTPBenutzer.Size = New System.Drawing.Size(52, 13)
        Me.lblSMTPBenutzer.TabIndex = 12
        Me.lblSMTPBenutzer.Text = "Benutzer:"
        '
        'lblSMTPPasswort
        '
        Me.lblSMTPPasswort.AutoSize = True
        Me.lblSMTPPasswort.Location = New System.Drawing.Point(110, 234)
        Me.lblSMTPPasswort.Name = "lblSMTPPasswort"
        Me.lblSMTPPasswort.Size = New System.Drawing.Size(53, 13)
        Me.lblSMTPPasswort.TabIndex = 16
        Me.lblSMTPPasswort.Text = "Passwort:"
        '
        'lblSMTPPort
        '
        Me.lblSMTPPort.AutoSize = True
        Me.lblSMTPPort.Location = New System.Drawing.Point(95, 113)
        Me.lblSMTPPort.Name = "lblSMTPPort"
        Me.lblSMTPPort.Size = New System.Drawing.Size(68, 13)
        Me.lblSMTPPort.TabIndex = 9
        Me.lblSMTPPort.Text = "Port (SMTP):"
        '
        'lblSMTPServer
        '
        Me.lblSMTPServer.AutoSize = True
        Me.lblSMTPServer.Location = New System.Drawing.Point(18, 86)
        Me.lblSMTPServer.Name = "lblSMTPServer"
        Me.lblSMTPServer.Size = New System.Drawing.Size(145, 13)
        Me.lblSMTPServer.TabIndex = 15
        Me.lblSMTPServer.Text = "Postausgangsserver (SMTP):"
        '
        'lblEName
        '
        Me.lblEName.AutoSize = True
        Me.lblEName.Location = New System.Drawing.Point(97, 23)
        Me.lblEName.Name = "lblEName"
        Me.lblEName.Size = New System.Drawing.Size(66, 13)
        Me.lblEName.TabIndex = 14
        Me.lblEName.Text = "Email-Name:"
        '
        'lblEAdresse
        '
        Me.lblEAdresse.AutoSize = True
        Me.lblEAdresse.Location = New System.Drawing.Point(87, 50)
        Me.lblEAdresse.Name = "lblEAdresse"
        Me.lblEAdresse.Size = New System.Drawing.Size(76, 13)
        Me.lblEAdresse.TabIndex = 13
        Me.lblEAdresse.Text = "Email-Adresse:"
        '
        'lblAbsender
        '
        Me.lblAbsender.AutoSize = True
        Me.lblAbsender.Location = New System.Drawing.Point(18, 23)
        Me.lblAbsender.Name = "lblAbsender"
        Me.lblAbsender.Size = New System.Drawing.Size(55, 13)
        Me.lblAbsender.TabIndex = 8
        Me.lblAbsender.Text = "Absender:"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.uchkSONST_GLFIRMA_KBEZ)
        Me.UltraTabPageControl12.Controls.Add(Me.uchkSONST_DruckVerwNurEigeneDateien)
        Me.UltraTabPageControl12.Controls.Add(Me.IBSLabel10)
        Me.UltraTabPageControl12.Controls.Add(Me.uchkSONST_MitMitteilungen)
        Me.UltraTabPageControl12.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl12.Controls.Add(Me.uteSONST_LOGO)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(897, 757)
        '
        'uchkSONST_GLFIRMA_KBEZ
        '
        Me.uchkSONST_GLFIRMA_KBEZ.Location = New System.Drawing.Point(11, 166)
        Me.uchkSONST_GLFIRMA_KBEZ.Name = "uchkSONST_GLFIRMA_KBEZ"
        Me.uchkSONST_GLFIRMA_KBEZ.Size = New System.Drawing.Size(695, 20)
        Me.uchkSONST_GLFIRMA_KBEZ.TabIndex = 15
        Me.uchkSONST_GLFIRMA_KBEZ.Text = "Bei der Anmeldung und im Hauptmenü die Kurzbezeichnung der Firmen anzeigen"
        '
        'uchkSONST_DruckVerwNurEigeneDateien
        '
        Me.uchkSONST_DruckVerwNurEigeneDateien.Location = New System.Drawing.Point(14, 228)
        Me.uchkSONST_DruckVerwNurEigeneDateien.Name = "uchkSONST_DruckVerwNurEigeneDateien"
        Me.uchkSONST_DruckVerwNurEigeneDateien.Size = New System.Drawing.Size(695, 20)
        Me.uchkSONST_DruckVerwNurEigeneDateien.TabIndex = 8
        Me.uchkSONST_DruckVerwNurEigeneDateien.Text = "Benutzer darf nur seine eigenene Listen in der Druckverwaltung sehen"
        '
        'TELLERIOLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(36, 125)
        Me.IBSLabel10.Name = "TELLERIOLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(510, 13)
        Me.IBSLabel10.TabIndex = 7
        Me.IBSLabel10.Text = "(Die Mitteilungsverwaltung ist verfügbar in telleRio-Fibu.NET, telleRio-Bebu.NET und telleRio-Ge" & _
            "la.NET ab 07.03.2012)"
        '
        'uchkSONST_MitMitteilungen
        '
        Me.uchkSONST_MitMitteilungen.Location = New System.Drawing.Point(14, 93)
        Me.uchkSONST_MitMitteilungen.Name = "uchkSONST_MitMitteilungen"
        Me.uchkSONST_MitMitteilungen.Size = New System.Drawing.Size(695, 20)
        Me.uchkSONST_MitMitteilungen.TabIndex = 1
        Me.uchkSONST_MitMitteilungen.Text = "Mitteilungsverwaltung aktivieren"
        '
        'TELLERIOLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(11, 21)
        Me.IBSLabel7.Name = "TELLERIOLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(195, 13)
        Me.IBSLabel7.TabIndex = 6
        Me.IBSLabel7.Text = "Pfadname für Bild rechts unten im Menü"
        '
        'uteSONST_LOGO
        '
        Me.uteSONST_LOGO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance120.Image = Global.GL.My.Resources.Resources.srch_16
        Appearance120.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance120.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton6.Appearance = Appearance120
        EditorButton6.Key = "PFAD"
        Me.uteSONST_LOGO.ButtonsRight.Add(EditorButton6)
        Me.uteSONST_LOGO.iBSAutoSelect = False
        Me.uteSONST_LOGO.iBSFNr = 0
        Me.uteSONST_LOGO.iBSMerkmal01 = Nothing
        Me.uteSONST_LOGO.iBSMerkmal02 = Nothing
        Me.uteSONST_LOGO.iBSPruefStatus = Nothing
        Me.uteSONST_LOGO.iBSSMOD_ok = False
        Me.uteSONST_LOGO.Location = New System.Drawing.Point(14, 41)
        Me.uteSONST_LOGO.Name = "uteSONST_LOGO"
        Me.uteSONST_LOGO.Size = New System.Drawing.Size(695, 21)
        Me.uteSONST_LOGO.TabIndex = 0
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.uchkPGMStartPosition)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(897, 757)
        '
        'uchkPGMStartPosition
        '
        Me.uchkPGMStartPosition.Enabled = False
        Me.uchkPGMStartPosition.Location = New System.Drawing.Point(28, 19)
        Me.uchkPGMStartPosition.Name = "uchkPGMStartPosition"
        Me.uchkPGMStartPosition.Size = New System.Drawing.Size(277, 20)
        Me.uchkPGMStartPosition.TabIndex = 3
        Me.uchkPGMStartPosition.Text = "Programe aus Menü rechts oben starten"
        '
        'UltraTabPageControl20
        '
        Me.UltraTabPageControl20.Controls.Add(Me.GroupBox23)
        Me.UltraTabPageControl20.Controls.Add(Me.IBSLabel61)
        Me.UltraTabPageControl20.Controls.Add(Me.utePW_BANKVERB)
        Me.UltraTabPageControl20.Controls.Add(Me.IBSLabel60)
        Me.UltraTabPageControl20.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl20.Name = "UltraTabPageControl20"
        Me.UltraTabPageControl20.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox23
        '
        Me.GroupBox23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox23.Controls.Add(Me.utePW_FIBUL4)
        Me.GroupBox23.Controls.Add(Me.IBSLabel132)
        Me.GroupBox23.Controls.Add(Me.utePW_FIBUL2)
        Me.GroupBox23.Controls.Add(Me.IBSLabel131)
        Me.GroupBox23.Controls.Add(Me.utePW_FIBUL1)
        Me.GroupBox23.Controls.Add(Me.IBSLabel130)
        Me.GroupBox23.Controls.Add(Me.utePW_FIBUL3)
        Me.GroupBox23.Controls.Add(Me.IBSLabel129)
        Me.GroupBox23.Location = New System.Drawing.Point(3, 60)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(891, 275)
        Me.GroupBox23.TabIndex = 18
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Fibu-Levelpassworte (wird hier etwas eingtragen, gilt das Default-Passwort nicht " & _
            "mehr)"
        '
        'utePW_FIBUL4
        '
        Me.utePW_FIBUL4.iBSAutoSelect = False
        Me.utePW_FIBUL4.iBSFNr = 0
        Me.utePW_FIBUL4.iBSMerkmal01 = Nothing
        Me.utePW_FIBUL4.iBSMerkmal02 = Nothing
        Me.utePW_FIBUL4.iBSPruefStatus = Nothing
        Me.utePW_FIBUL4.iBSSMOD_ok = False
        Me.utePW_FIBUL4.Location = New System.Drawing.Point(112, 112)
        Me.utePW_FIBUL4.MaxLength = 20
        Me.utePW_FIBUL4.Name = "utePW_FIBUL4"
        Me.utePW_FIBUL4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePW_FIBUL4.Size = New System.Drawing.Size(213, 21)
        Me.utePW_FIBUL4.TabIndex = 24
        '
        'TELLERIOLabel132
        '
        Me.IBSLabel132.AutoSize = True
        Me.IBSLabel132.iBSMerkmal01 = Nothing
        Me.IBSLabel132.iBSMerkmal02 = Nothing
        Me.IBSLabel132.Location = New System.Drawing.Point(8, 116)
        Me.IBSLabel132.Name = "TELLERIOLabel132"
        Me.IBSLabel132.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel132.TabIndex = 23
        Me.IBSLabel132.Text = "Level 4"
        '
        'utePW_FIBUL2
        '
        Me.utePW_FIBUL2.iBSAutoSelect = False
        Me.utePW_FIBUL2.iBSFNr = 0
        Me.utePW_FIBUL2.iBSMerkmal01 = Nothing
        Me.utePW_FIBUL2.iBSMerkmal02 = Nothing
        Me.utePW_FIBUL2.iBSPruefStatus = Nothing
        Me.utePW_FIBUL2.iBSSMOD_ok = False
        Me.utePW_FIBUL2.Location = New System.Drawing.Point(112, 58)
        Me.utePW_FIBUL2.MaxLength = 20
        Me.utePW_FIBUL2.Name = "utePW_FIBUL2"
        Me.utePW_FIBUL2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePW_FIBUL2.Size = New System.Drawing.Size(213, 21)
        Me.utePW_FIBUL2.TabIndex = 22
        '
        'TELLERIOLabel131
        '
        Me.IBSLabel131.AutoSize = True
        Me.IBSLabel131.iBSMerkmal01 = Nothing
        Me.IBSLabel131.iBSMerkmal02 = Nothing
        Me.IBSLabel131.Location = New System.Drawing.Point(8, 62)
        Me.IBSLabel131.Name = "TELLERIOLabel131"
        Me.IBSLabel131.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel131.TabIndex = 21
        Me.IBSLabel131.Text = "Level 2"
        '
        'utePW_FIBUL1
        '
        Me.utePW_FIBUL1.iBSAutoSelect = False
        Me.utePW_FIBUL1.iBSFNr = 0
        Me.utePW_FIBUL1.iBSMerkmal01 = Nothing
        Me.utePW_FIBUL1.iBSMerkmal02 = Nothing
        Me.utePW_FIBUL1.iBSPruefStatus = Nothing
        Me.utePW_FIBUL1.iBSSMOD_ok = False
        Me.utePW_FIBUL1.Location = New System.Drawing.Point(112, 31)
        Me.utePW_FIBUL1.MaxLength = 20
        Me.utePW_FIBUL1.Name = "utePW_FIBUL1"
        Me.utePW_FIBUL1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePW_FIBUL1.Size = New System.Drawing.Size(213, 21)
        Me.utePW_FIBUL1.TabIndex = 20
        '
        'TELLERIOLabel130
        '
        Me.IBSLabel130.AutoSize = True
        Me.IBSLabel130.iBSMerkmal01 = Nothing
        Me.IBSLabel130.iBSMerkmal02 = Nothing
        Me.IBSLabel130.Location = New System.Drawing.Point(8, 35)
        Me.IBSLabel130.Name = "TELLERIOLabel130"
        Me.IBSLabel130.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel130.TabIndex = 19
        Me.IBSLabel130.Text = "Level 1"
        '
        'utePW_FIBUL3
        '
        Me.utePW_FIBUL3.iBSAutoSelect = False
        Me.utePW_FIBUL3.iBSFNr = 0
        Me.utePW_FIBUL3.iBSMerkmal01 = Nothing
        Me.utePW_FIBUL3.iBSMerkmal02 = Nothing
        Me.utePW_FIBUL3.iBSPruefStatus = Nothing
        Me.utePW_FIBUL3.iBSSMOD_ok = False
        Me.utePW_FIBUL3.Location = New System.Drawing.Point(112, 85)
        Me.utePW_FIBUL3.MaxLength = 20
        Me.utePW_FIBUL3.Name = "utePW_FIBUL3"
        Me.utePW_FIBUL3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePW_FIBUL3.Size = New System.Drawing.Size(213, 21)
        Me.utePW_FIBUL3.TabIndex = 18
        '
        'TELLERIOLabel129
        '
        Me.IBSLabel129.AutoSize = True
        Me.IBSLabel129.iBSMerkmal01 = Nothing
        Me.IBSLabel129.iBSMerkmal02 = Nothing
        Me.IBSLabel129.Location = New System.Drawing.Point(8, 89)
        Me.IBSLabel129.Name = "TELLERIOLabel129"
        Me.IBSLabel129.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel129.TabIndex = 17
        Me.IBSLabel129.Text = "Level 3"
        '
        'TELLERIOLabel61
        '
        Me.IBSLabel61.AutoSize = True
        Me.IBSLabel61.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel61.iBSMerkmal01 = Nothing
        Me.IBSLabel61.iBSMerkmal02 = Nothing
        Me.IBSLabel61.Location = New System.Drawing.Point(584, 15)
        Me.IBSLabel61.Name = "TELLERIOLabel61"
        Me.IBSLabel61.Size = New System.Drawing.Size(270, 13)
        Me.IBSLabel61.TabIndex = 17
        Me.IBSLabel61.Text = "Funktion wird durch Eintragen eines Passworts aktiviert!"
        '
        'utePW_BANKVERB
        '
        Me.utePW_BANKVERB.iBSAutoSelect = False
        Me.utePW_BANKVERB.iBSFNr = 0
        Me.utePW_BANKVERB.iBSMerkmal01 = Nothing
        Me.utePW_BANKVERB.iBSMerkmal02 = Nothing
        Me.utePW_BANKVERB.iBSPruefStatus = Nothing
        Me.utePW_BANKVERB.iBSSMOD_ok = False
        Me.utePW_BANKVERB.Location = New System.Drawing.Point(355, 11)
        Me.utePW_BANKVERB.MaxLength = 20
        Me.utePW_BANKVERB.Name = "utePW_BANKVERB"
        Me.utePW_BANKVERB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePW_BANKVERB.Size = New System.Drawing.Size(213, 21)
        Me.utePW_BANKVERB.TabIndex = 16
        '
        'TELLERIOLabel60
        '
        Me.IBSLabel60.AutoSize = True
        Me.IBSLabel60.iBSMerkmal01 = Nothing
        Me.IBSLabel60.iBSMerkmal02 = Nothing
        Me.IBSLabel60.Location = New System.Drawing.Point(11, 15)
        Me.IBSLabel60.Name = "TELLERIOLabel60"
        Me.IBSLabel60.Size = New System.Drawing.Size(317, 13)
        Me.IBSLabel60.TabIndex = 15
        Me.IBSLabel60.Text = "Erfassen/Ändern von Bankverbindungen in der Adressverwaltung"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.uchkPWDSicherheit)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(897, 757)
        '
        'uchkPWDSicherheit
        '
        Me.uchkPWDSicherheit.Location = New System.Drawing.Point(28, 19)
        Me.uchkPWDSicherheit.Name = "uchkPWDSicherheit"
        Me.uchkPWDSicherheit.Size = New System.Drawing.Size(184, 20)
        Me.uchkPWDSicherheit.TabIndex = 1
        Me.uchkPWDSicherheit.Text = "erhöhte Passwort-Sicherheit"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(640, 417)
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl9)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl10)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl11)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl12)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl13)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl14)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl15)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl16)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl17)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl18)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl19)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl20)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl21)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl22)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl23)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl24)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl25)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl26)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl27)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl28)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl29)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl30)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl31)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl32)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl33)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 0)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnSpeichern, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(901, 783)
        Me.utcPGM.TabIndex = 6
        UltraTab4.Key = "ELSTER"
        UltraTab4.TabPage = Me.UltraTabPageControl10
        UltraTab4.Text = "Elster"
        UltraTab5.Key = "PROXY"
        UltraTab5.TabPage = Me.UltraTabPageControl11
        UltraTab5.Text = "Proxy-Einstellungen"
        UltraTab6.Key = "SDS"
        UltraTab6.TabPage = Me.UltraTabPageControl9
        UltraTab6.Text = "Anschluss SDS"
        UltraTab7.Key = "STARKE"
        UltraTab7.TabPage = Me.UltraTabPageControl13
        UltraTab7.Text = "Anschluss DMS Starke"
        UltraTab8.Key = "ELO"
        UltraTab8.TabPage = Me.UltraTabPageControl14
        UltraTab8.Text = "Anschluss DMS ELO"
        UltraTab9.Key = "ELO-KUNDE"
        UltraTab9.TabPage = Me.UltraTabPageControl17
        UltraTab9.Text = "ELO - ???"
        UltraTab16.Key = "ELO-VELRENIX"
        UltraTab16.TabPage = Me.UltraTabPageControl23
        UltraTab16.Text = "ELO - VelreNix"
        UltraTab16.Visible = False
        UltraTab10.Key = "ELO-HLT"
        UltraTab10.TabPage = Me.UltraTabPageControl30
        UltraTab10.Text = "ELO - HLT"
        UltraTab17.Key = "ELO-PRIVITO"
        UltraTab17.TabPage = Me.UltraTabPageControl19
        UltraTab17.Text = "ELO - EDV Valnolio"
        UltraTab17.Visible = False
        UltraTab11.Key = "ELO-RENBELIO"
        UltraTab11.TabPage = Me.UltraTabPageControl21
        UltraTab11.Text = "ELO - RENBELIO"
        UltraTab11.Visible = False
        UltraTab18.Key = "ELO-MELLAVIO"
        UltraTab18.TabPage = Me.UltraTabPageControl25
        UltraTab18.Text = "ELO - Mellavio"
        UltraTab12.Key = "ELO-OAT"
        UltraTab12.TabPage = Me.UltraTabPageControl24
        UltraTab12.Text = "ELO - OAT"
        UltraTab12.Visible = False
        UltraTab13.Key = "ELO-TORTATIX"
        UltraTab13.TabPage = Me.UltraTabPageControl29
        UltraTab13.Text = "ELO - Tortatix"
        UltraTab14.Key = "ELO-OBLALIA_HL"
        UltraTab14.TabPage = Me.UltraTabPageControl32
        UltraTab14.Text = "ELO - Obvitec, HL"
        UltraTab15.Key = "DOCUWARE"
        UltraTab15.TabPage = Me.UltraTabPageControl15
        UltraTab15.Text = "Anschluss DMS DocuWare"
        UltraTab19.Key = "WINDREAM"
        UltraTab19.TabPage = Me.UltraTabPageControl18
        UltraTab19.Text = "Anschluss DMS windream"
        UltraTab20.Key = "ENAIO"
        UltraTab20.TabPage = Me.UltraTabPageControl22
        UltraTab20.Text = "Anschluss DMS enaio"
        UltraTab21.Key = "DOKUBIT"
        UltraTab21.TabPage = Me.UltraTabPageControl27
        UltraTab21.Text = "Anschluss DMS DokuBit"
        UltraTab22.Key = "AMAGNO"
        UltraTab22.TabPage = Me.UltraTabPageControl28
        UltraTab22.Text = "Anschluss DMS AMAGNO"
        UltraTab23.Key = "PHOENIX"
        UltraTab23.TabPage = Me.UltraTabPageControl33
        UltraTab23.Text = "Anschluss DMS PHOENIX"
        UltraTab1.Key = "BRIRILIO"
        UltraTab1.TabPage = Me.UltraTabPageControl31
        UltraTab1.Text = "Anschluss DMS Bririlio"
        UltraTab2.Key = "DRATENEX"
        UltraTab2.TabPage = Me.UltraTabPageControl26
        UltraTab2.Text = "dratenex"
        UltraTab3.Key = "SMTP"
        UltraTab3.TabPage = Me.UltraTabPageControl16
        UltraTab3.Text = "SMTP-Einstellungen"
        UltraTab24.Key = "SONST"
        UltraTab24.TabPage = Me.UltraTabPageControl12
        UltraTab24.Text = "Sonstiges"
        UltraTab25.Key = "PGM"
        UltraTab25.TabPage = Me.UltraTabPageControl8
        UltraTab25.Text = "Programme"
        UltraTab25.Visible = False
        UltraTab26.Key = "PW"
        UltraTab26.TabPage = Me.UltraTabPageControl20
        UltraTab26.Text = "Passworte"
        UltraTab27.Key = "PWD"
        UltraTab27.TabPage = Me.UltraTabPageControl4
        UltraTab27.Text = "Passwort-Sicherheit"
        UltraTab27.Visible = False
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab16, UltraTab10, UltraTab17, UltraTab11, UltraTab18, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab19, UltraTab20, UltraTab21, UltraTab22, UltraTab23, UltraTab1, UltraTab2, UltraTab3, UltraTab24, UltraTab25, UltraTab26, UltraTab27})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(897, 757)
        '
        'GLEinstellungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 809)
        Me.Controls.Add(Me.utcPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLEinstellungen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Globale Einstellungen"
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uteELSTER_PasswortZertifikat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELSTER_PfadZertifikat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteELSTER_PfadDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.uteELSTER_PROXY_PORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELSTER_PROXY_PWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELSTER_PROXY_USER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELSTER_PROXY_IP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.uchkELSTER_PATHerweitern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELSTER_PfadDLL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.utePROXY_PORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePROXY_PWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePROXY_USER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosPROXY_ANMELDUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePROXY_IP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        CType(Me.uneSDS_ZB_FIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSDS_ZB_KRED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSDS_ZB_DEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSDS_DebKred2SDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_SB_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.uosSDS_KleinGross, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_Praefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_Passwort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_MAHNUNG_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_ZV_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_BV_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_FSB_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSDS_JedeAdresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_NACHRICHT_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_RG_KENNWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosIBS_SDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSDS_ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_PFAD_INI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        Me.grpSTARKE_Bellefen.ResumeLayout(False)
        Me.grpSTARKE_Bellefen.PerformLayout()
        CType(Me.uteSTARKE_NEMGFrGutMaske, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTARKE_AuszugMaske, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTARKE_AutoArchivVerz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTARKE_ServerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTARKE_APLoaderEXE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSTARKE_ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        CType(Me.uchkELO_NWBC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.uosELO_JavaClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uteElo_Regu_Mask_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkELO_ProtokollErweitert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteElo_Regu_Ordner_Id, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuELO.ResumeLayout(False)
        CType(Me.uneELO_RESTtimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_RESTlang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_HTTPrequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkELO_IndexserverRunAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_Passwort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_Benutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_IndexserverURL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_DokumentenVerzeichnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosELO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl17.ResumeLayout(False)
        Me.grpEloKundeStempel.ResumeLayout(False)
        Me.grpEloKundeStempel.PerformLayout()
        CType(Me.uneEloKundeStempelRebuFibuY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneEloKundeStempelRebuFibuX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeStempelRebuFibu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneEloKundeStempelBezahltY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneEloKundeStempelBezahltX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeStempelBezahlt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.panEloRentezo.ResumeLayout(False)
        Me.panEloRentezo.PerformLayout()
        CType(Me.uteEloKundeAUSRNG_FeldNameBelegNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeAUSRNG_FeldNameFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeEINRNG_FeldNameBelegNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeEINRNG_FeldNameFirma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEloSoldevel.ResumeLayout(False)
        Me.panEloSoldevel.PerformLayout()
        CType(Me.uteEloKundeLAGER_AB_Ordner_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeLAGER_AB_Mask_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeEINRNG_Mask_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeEINRNG_Ordner_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeAUSRNG_Mask_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeAUSRNG_Ordner_Id, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.uteEloKundeAusgabeVerzeichnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloKundeFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl23.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        CType(Me.uteEloDuSEINRNG_Mask_Id, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloDuSEINRNG_Ordner_Id, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        CType(Me.uteEloVelreNixAusgabeVerzeichnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloVelreNixFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl30.ResumeLayout(False)
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        CType(Me.uteEloHLTAusgabeVerzeichnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEloHLTFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl19.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)

    End Sub

End Class
