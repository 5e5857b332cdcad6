' Fills the settings form's controls from stored parameter records, with one Anzeigen method per
' settings area. Each method first calls a loader (LeseGLPARAM or LeseGLPARAM_PW) that fills the
' shared table dtGLPARAM. It then resets its controls to defaults and reads keyed values out of a
' record's DATEN text through UFModule.GetItemID, in most cases only when exactly one record came
' back. Because every loader call replaces what dtGLPARAM holds, a method must read the table
' directly after its own load and before any other loader runs. Toggles become checked on marker
' values such as "JA", "J" or "T", and a few stored secrets are decrypted before display.
Option Explicit On
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports CUWV

Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ebene 2 Formularvariable: /// --- Bereich ab Register--- ///"
#Region "AnzeigenPW = Passwörter"
    ''' <summary>
    ''' Unlike the other methods, this one walks every loaded row rather than demanding a single
    ''' record, so each SO_NR found fills its own box. If two rows share an SO_NR, the later row
    ''' wins. A row with an SO_NR outside the five cases is still decrypted but shown nowhere.
    ''' </summary>
    Private Sub AnzeigenPW()
        Dim sPR_NAME As String = ""
        Try
            ' The boxes are cleared before loading so that a key with no row shows empty instead
            ' of whatever was displayed before.
            utePW_BANKVERB.Text = ""
            utePW_FIBUL1.Text = ""
            utePW_FIBUL2.Text = ""
            utePW_FIBUL3.Text = ""
            utePW_FIBUL4.Text = ""
            Call LeseGLPARAM_PW()

            For Each dRow As DataRow In dtGLPARAM.Rows
                ' Blank or whitespace-only DATEN is skipped, because there is nothing to decrypt,
                ' and the matching box stays empty.
                If GLModule.iBSStr(dRow.Item("DATEN")).Trim = "" Then
                    Continue For
                End If
                'Passwört entschlüsseln
                CLS_IBSCrypt.Entschluesseln(True, GLModule.iBSStr(dRow.Item("DATEN")), "PW")

                ' The decrypted text is taken from CLS_IBSCrypt.DecryptedString, which the
                ' preceding Entschluesseln call sets, so that call must run right before this read
                ' for every row. TrimEnd lets a space-padded key such as "FIBUL1  " still match
                ' its case.
                Select Case GLModule.iBSStr(dRow.Item("SO_NR")).TrimEnd
                    Case "BANKVERB"
                        utePW_BANKVERB.Text = CLS_IBSCrypt.DecryptedString
                    Case "FIBUL1"
                        utePW_FIBUL1.Text = CLS_IBSCrypt.DecryptedString
                    Case "FIBUL2"
                        utePW_FIBUL2.Text = CLS_IBSCrypt.DecryptedString
                    Case "FIBUL3"
                        utePW_FIBUL3.Text = CLS_IBSCrypt.DecryptedString
                    Case "FIBUL4"
                        utePW_FIBUL4.Text = CLS_IBSCrypt.DecryptedString
                End Select

            Next

        Catch ex As Exception
            ' The stack trace and the exception are handed to Fehlermeldung. Boxes filled before
            ' the failure keep their values.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
        End Try
    End Sub
#End Region

#Region "AnzeigenPWD = Passwort und Sicherheitsrichtlinien"
    ''' <summary>
    ''' The check box is only ever switched on here, after it has been reset to False. The
    ''' three-argument GetItemID call's Boolean result gates the comparison, and sAnrede holds the
    ''' value compared. The comparison ignores case, so a stored "ja" is read as "JA" and checks the
    ''' box. Zero rows or several rows leave it unchecked.
    ''' </summary>
    Private Sub AnzeigenPWD()
        Dim sAnrede As String = ""
        Call LeseGLPARAM(0, "PASSWORT", "*", True)
        uchkPWDSicherheit.Checked = False

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If (UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PWD_SICHERHEIT", sAnrede) = True) Then
                    If sAnrede.ToUpper = "JA" Then
                        uchkPWDSicherheit.Checked = True
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region "AnzeigenSONST"
    ''' <summary>
    ''' Reads two sections with two loader calls, the second with False as its last argument. The
    ''' filtering further down expects dtGLPARAM to hold both the SONST and the DRUCK rows after
    ''' these calls.
    ''' </summary>
    Private Sub AnzeigenSONST()
        Dim sLOGO As String = ""
        Call LeseGLPARAM(0, "SONST", "#", True)
        Call LeseGLPARAM(0, "DRUCK", "VOREIN", False)
        '--- SONST
        uteSONST_LOGO.Text = ""
        uchkSONST_MitMitteilungen.Checked = False
        uchkSONST_GLFIRMA_KBEZ.Checked = False
        '--- DRUCK
        uchkSONST_DruckVerwNurEigeneDateien.Checked = False

        ' With no table loaded, the controls keep the cleared defaults set just above.
        If dtGLPARAM Is Nothing = True Then Exit Sub

        ' The filter selects the SONST row inside the shared table. Zero matches or duplicate
        ' matches leave the SONST controls at their defaults. The last filter set here
        ' ("IDENT='DRUCK'") stays on DefaultView after the method returns, so later code reading
        ' the view sees only that filter unless it resets it.
        dtGLPARAM.DefaultView.RowFilter = "IDENT='SONST'"
        If dtGLPARAM.DefaultView.Count = 1 Then
            '--- Feldcheck ---
            uteSONST_LOGO.Text = UFModule.GetItemID(dtGLPARAM.DefaultView(0)("DATEN").ToString, "PFAD_LOGO")
            '--- Toggles ---
            If UFModule.GetItemID(dtGLPARAM.DefaultView(0)("DATEN").ToString, "MITMITTEILUNGEN") = "JA" Then
                uchkSONST_MitMitteilungen.Checked = True
            End If
            ' These comparisons are exact and case-sensitive, unlike AnzeigenPWD's ToUpper check,
            ' so only a stored "JA" checks the box.
            If UFModule.GetItemID(dtGLPARAM.DefaultView(0)("DATEN").ToString, "GLFIRMA_KBEZ") = "JA" Then
                uchkSONST_GLFIRMA_KBEZ.Checked = True
            End If
        End If
        '--- DRUCK
        dtGLPARAM.DefaultView.RowFilter = "IDENT='DRUCK'"
        If dtGLPARAM.DefaultView.Count = 1 Then
            ' The DRUCK section uses "T" as its true marker, not "JA".
            If UFModule.GetItemID(dtGLPARAM.DefaultView(0)("DATEN").ToString, "ANZ_NUR_BENUTZER") = "T" Then
                uchkSONST_DruckVerwNurEigeneDateien.Checked = True
            End If
        End If

    End Sub
#End Region

#Region "AnzeigenStärke"
    ''' <summary>
    ''' The archive toggle and five text fields are reset first, then filled only when the STARKE
    ''' load returns exactly one record. The text fields take the GetItemID result unchanged.
    ''' </summary>
    Private Sub AnzeigenSTARKE()
        Dim sRow As String = ""

        Call LeseGLPARAM(0, "STARKE", "#", True)

        uchkSTARKE_ARCHIV.Checked = False
        uteSTARKE_APLoaderEXE.Text = ""
        uteSTARKE_ServerName.Text = ""
        uteSTARKE_AutoArchivVerz.Text = ""
        uteSTARKE_AuszugMaske.Text = ""
        uteSTARKE_NEMGFrGutMaske.Text = ""

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "STARKE_DMS") = "JA" Then
                    uchkSTARKE_ARCHIV.Checked = True
                Else
                    uchkSTARKE_ARCHIV.Checked = False
                End If
                uteSTARKE_APLoaderEXE.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "APLOADER_EXE")
                uteSTARKE_ServerName.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SERVERNAME")
                uteSTARKE_AutoArchivVerz.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUTOARCHIVVERZ")
                uteSTARKE_AuszugMaske.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUSZUGMASKE")
                uteSTARKE_NEMGFrGutMaske.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "NEMGFRGUTMASKE")
            End If
        End If
    End Sub
#End Region

#Region "AnzeigenENAIO"
    ''' <summary>
    ''' Works the same way as AnzeigenSTARKE: one record is required, ENAIO_DMS = "JA" sets the
    ''' toggle, and the call text is copied as stored.
    ''' </summary>
    Private Sub AnzeigenENAIO()
        Dim sRow As String = ""

        LeseGLPARAM(0, "ENAIO", "#", True)

        uchkENAIO.Checked = False
        uteENAIO_Aufruf.Text = ""

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "ENAIO_DMS") = "JA" Then
                    uchkENAIO.Checked = True
                Else
                    uchkENAIO.Checked = False
                End If
                uteENAIO_Aufruf.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "ENAIO_AUFRUF")
            End If
        End If
    End Sub
#End Region

#Region "AnzeigenPHOENIX"
    ''' <summary>
    ''' Same single-record pattern: PHOENIX_DMS = "JA" drives the toggle, and the call text and its
    ''' first parameter are copied unchanged.
    ''' </summary>
    Private Sub AnzeigenPHOENIX()
        Dim sRow As String = ""

        Call LeseGLPARAM(0, "PHOENIX", "#", True)

        uchkPHOENIX.Checked = False
        utePHOENIX_Aufruf.Text = ""
        utePHOENIX_Parameter1.Text = ""

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PHOENIX_DMS") = "JA" Then
                    uchkPHOENIX.Checked = True
                Else
                    uchkPHOENIX.Checked = False
                End If
                utePHOENIX_Aufruf.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PHOENIX_AUFRUF")
                utePHOENIX_Parameter1.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PHOENIX_PARAMETER1")
            End If
        End If
    End Sub
#End Region

#Region "AnzeigenBRIRILIO"
    ''' <summary>
    ''' Same single-record pattern: BRIRILIO_DMS = "JA" drives the toggle, and BRIRILIO_AUFRUF fills
    ''' the call field.
    ''' </summary>
    Private Sub AnzeigenBRIRILIO()
        Dim sRow As String = ""

        LeseGLPARAM(0, "BRIRILIO", "#", True)

        uchkBRIRILIO.Checked = False
        uteBRIRILIO_Aufruf.Text = ""

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BRIRILIO_DMS") = "JA" Then
                    uchkBRIRILIO.Checked = True
                Else
                    uchkBRIRILIO.Checked = False
                End If
                uteBRIRILIO_Aufruf.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BRIRILIO_AUFRUF")
            End If
        End If
    End Sub
#End Region


#Region "Anzeigen SMTP"
    ''' <summary>
    ''' Shows the mail server settings. User name, password and the AD-user option are filled only
    ''' when SMTP_SICHERHEIT is "JA". Otherwise they stay at the cleared values set below.
    ''' </summary>
    Private Sub AnzeigenSMTP()
        Dim sRow As String = ""
        Call LeseGLPARAM(0, "SMTP", "*", True)

        '--- Klartext
        uteSMTP_EName.Text = ""
        uteSMTP_EAdresse.Text = ""
        uteSMTP_Server.Text = ""
        uteSMTP_Port.Text = ""
        uchkSMTP_EnableSsl.Checked = False
        uchkSMTP_Sicherheit.Checked = False
        uteSMTP_Benutzer.Text = ""
        uteSMTP_Passwort.Text = ""
        uchkSMTP_AuthentifizierungAusADUSER.Checked = False

        ' Leaving here also skips the handler call at the end, so with no table the dependent
        ' controls are not refreshed.
        If dtGLPARAM Is Nothing = True Then Exit Sub

        If dtGLPARAM.Rows.Count = 1 Then
            '--- Klartext
            uteSMTP_EName.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_ENAME")
            uteSMTP_EAdresse.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_EADRESSE")
            uteSMTP_Server.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_SERVER")
            uteSMTP_Port.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_PORT")
            ' SSL is read on its own, whatever the SMTP_SICHERHEIT setting.
            If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_ENABLESSL") = "JA" Then
                uchkSMTP_EnableSsl.Checked = True
            End If

            '--- Komplexe Verschlüsselung
            If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_SICHERHEIT") = "JA" Then
                uchkSMTP_Sicherheit.Checked = True
                uteSMTP_Benutzer.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_BENUTZER")
                uteSMTP_Passwort.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_PASSWORT")
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SMTP_AUTHENTIFIZIERUNGAUSADUSER") = "JA" Then
                    uchkSMTP_AuthentifizierungAusADUSER.Checked = True
                End If
            Else
                ' The handler is called directly with uchkSMTP_Sicherheit as sender, so it runs
                ' even when Checked stays False and no change event would fire.
                uchkSMTP_Sicherheit.Checked = False
                uchkSMTP_AuthentifizierungAusADUSER.Checked = False
            End If
            '--- gleich ausgeben!
            Call uchkFelder_CheckedChanged(uchkSMTP_Sicherheit, New EventArgs)
        End If


    End Sub
#End Region

#Region "AnzeigenPROXY"
    ''' <summary>
    ''' The login mode starts as "OHNE" and is then replaced with the stored PROXY_ANMELDUNG value.
    ''' The proxy user and password are filled only when that value reads "FEST".
    ''' </summary>
    Private Sub AnzeigenPROXY()
        Dim sRow As String = ""
        Call LeseGLPARAM(0, "PROXY", "*", True)

        uosPROXY_ANMELDUNG.Value = "OHNE"

        utePROXY_IP.Text = ""
        utePROXY_PORT.Text = ""
        utePROXY_USER.Text = ""
        utePROXY_PWD.Text = ""
        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                utePROXY_IP.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_IP")
                utePROXY_PORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_PORT")
                uosPROXY_ANMELDUNG.Value = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_ANMELDUNG")
                If GLModule.iBSStr((uosPROXY_ANMELDUNG.Value)) = "FEST" Then
                    utePROXY_USER.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_USER")
                    utePROXY_PWD.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_PWD")
                End If
                ' The ValueChanged handler is called directly, with Nothing as its event
                ' arguments, so it must cope with a missing e. It runs only inside the
                ' single-record branch.
                uosPROXY_ANMELDUNG_ValueChanged(uosPROXY_ANMELDUNG, Nothing)

            End If
        End If
    End Sub
#End Region

#Region "AnzeigenELSTER"
    ''' <summary>
    ''' These ELSTER proxy fields come from the ELSTER record's own keys. They are separate from the
    ''' record that AnzeigenPROXY loads, because each method loads its own section.
    ''' </summary>
    Private Sub AnzeigenELSTER()
        Dim sRow As String = ""

        Call LeseGLPARAM(0, "ELSTER", "*", True)

        uteELSTER_PfadDLL.Text = ""
        uchkELSTER_PATHerweitern.Checked = False
        uteELSTER_PfadDaten.Text = ""
        uteELSTER_PfadZertifikat.Text = ""
        uteELSTER_PasswortZertifikat.Text = ""
        uteELSTER_PROXY_IP.Text = ""
        uteELSTER_PROXY_PORT.Text = ""
        uteELSTER_PROXY_USER.Text = ""
        uteELSTER_PROXY_PWD.Text = ""

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                uteELSTER_PfadDLL.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PFADDLL")
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PATHERWEITERN") = "JA" Then
                    uchkELSTER_PATHerweitern.Checked = True
                End If
                uteELSTER_PfadDaten.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PFADDATEN")
                uteELSTER_PfadZertifikat.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PFADZERTIFIKAT")
                ' Of all the ELSTER values, only the certificate password passes through
                ' _PassWort.CodeKlar before display. Every other value is shown as stored.
                uteELSTER_PasswortZertifikat.Text = _PassWort.CodeKlar(UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PASSWORTZERTIFIKAT"))
                uteELSTER_PROXY_IP.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_IP")
                uteELSTER_PROXY_PORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_PORT")
                uteELSTER_PROXY_USER.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_USER")
                uteELSTER_PROXY_PWD.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PROXY_PWD")
            End If
        End If

    End Sub
#End Region

#Region "AnzeigenPGM"
    ''' <summary>
    ''' The check box is set only when PGM_STARTPOSITION is found and equals "OBENRECHTS", ignoring
    ''' case. A missing key or any other value leaves it unchecked.
    ''' </summary>
    Private Sub AnzeigenPGM()
        Dim sPos As String = ""

        Call LeseGLPARAM(0, "DOTNET_PROGRAMME", "*", True)

        uchkPGMStartPosition.Checked = False

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "PGM_STARTPOSITION", sPos) = True Then
                    If sPos.ToUpper = "OBENRECHTS" Then
                        uchkPGMStartPosition.Checked = True
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "AnzeigenSDS"
    ''' <summary>
    ''' Only uosIBS_SDS, the archive toggle, the INI path and uosSDS_KleinGross are reset up front.
    ''' The JedeAdresse and DebKred2SDS toggles, the Kennwort, ZB, password and Praefix fields
    ''' change only when exactly one record loads. Otherwise they keep whatever they showed before.
    ''' </summary>
    Private Sub AnzeigenSDS()
        Dim sDATEN As String = ""

        Call LeseGLPARAM(0, "TELLERIO_SDS", "#", True)

        uosIBS_SDS.Value = "F"
        uchkSDS_ARCHIV.Checked = False
        uteSDS_PFAD_INI.Text = ""
        uosSDS_KleinGross.Value = "GROSS"

        If dtGLPARAM IsNot Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                ' Only an exact "T" or "A" is kept. Any other value, such as "X", a lowercase "t"
                ' or an empty string, falls back to "F".
                Select Case UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "TELLERIO_SDS")
                    Case "T"
                        uosIBS_SDS.Value = "T"
                    Case "A"
                        uosIBS_SDS.Value = "A"
                    Case Else
                        uosIBS_SDS.Value = "F"
                End Select
                ' These two toggles use "J" as their true marker, while SDS_ARCHIV below uses "T".
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_JEDEADRESSE") = "J" Then
                    uchkSDS_JedeAdresse.Checked = True
                Else
                    uchkSDS_JedeAdresse.Checked = False
                End If
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_DEBKRED2SDS") = "J" Then
                    uchkSDS_DebKred2SDS.Checked = True
                Else
                    uchkSDS_DebKred2SDS.Checked = False
                End If
                If UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_ARCHIV") = "T" Then
                    uchkSDS_ARCHIV.Checked = True
                Else
                    uchkSDS_ARCHIV.Checked = False
                End If
                uteSDS_PFAD_INI.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_PFAD_INI")
                uteSDS_RG_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_RG_KENNWORT")
                uteSDS_ZV_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_ZV_KENNWORT")
                uteSDS_MAHNUNG_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_MAHNUNG_KENNWORT")
                uteSDS_FSB_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_FSB_KENNWORT")
                uteSDS_SB_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_SB_KENNWORT")
                uteSDS_NACHRICHT_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_NACHRICHT_KENNWORT")
                uteSDS_BV_KENNWORT.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_BV_KENNWORT")
                uneSDS_ZB_FIRMA.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_ZB_FIRMA")
                uneSDS_ZB_DEB.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_ZB_DEB")
                uneSDS_ZB_KRED.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "SDS_ZB_KRED")

                ' The SDS_PASSWORT value is decrypted with "SDS" as the last argument, and the
                ' result is read from the shared DecryptedString right afterwards, as in
                ' AnzeigenPW.
                Call CLS_IBSCrypt.Entschluesseln(True, UFModule.GetItemID(GLModule.iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SDS_PASSWORT"), "SDS")
                uteSDS_Passwort.Text = CLS_IBSCrypt.DecryptedString
                uteSDS_Praefix.Text = UFModule.GetItemID(GLModule.iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SDS_PRAEFIX")
                ' The "GROSS" default set above holds only when no single record was loaded. Here
                ' it is overwritten with whatever GetItemID returns for SDS_KLEINGROSS.
                uosSDS_KleinGross.Value = UFModule.GetItemID(GLModule.iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SDS_KLEINGROSS")

            End If
        End If

    End Sub
#End Region
#End Region

End Class
