' Saves the settings pages of the GLEinstellungen form into the GLPARAM parameter table. Each
' Speichern method picks or creates a row in the shared dtGLPARAM table and builds a DATEN string
' of KEY=VALUE entries, each ended by the ESC character Chr(27). It then logs the change through
' VerwalteGLTABCHANGE.SchreibeGLTABCHANGE and returns the result of SchreibeGLPARAM. Password
' texts go through CLS_IBSCrypt, where the encrypted result is read from its StringVerschluesselt
' property. Any exception is handed to Fehlermeldung and turns into a False result.
Imports Infragistics.Win
Imports telleRio

Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Methoden"

    ''' <summary>WERTSCHREIBEN Phoenix</summary>
    Private Function SpeichernPHOENIX() As Boolean
        ' Any exception in building, logging or writing ends here in the Catch, so the caller only
        ' sees True or False.
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' An empty table gets a new PHOENIX row with company 0. Otherwise the first row is
            ' reused and overwritten; further rows are left as they are.
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "PHOENIX"
                drData("SO_NR") = "#"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            ' DATEN is rebuilt from scratch, so keys not appended below disappear from the stored
            ' record. Example: checked box and call text "tool.exe  " give "PHOENIX_DMS=JA", ESC,
            ' "PHOENIX_AUFRUF=tool.exe", ESC, "PHOENIX_PARAMETER1=", ESC.
            Dim ueDatensatz As String = ""

            If uchkPHOENIX.Checked Then
                ueDatensatz = ueDatensatz & "PHOENIX_DMS=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "PHOENIX_DMS=NEIN" & Chr(27)
            End If

            ' TrimEnd removes only trailing blanks, so leading spaces in the call text are kept.
            ueDatensatz = ueDatensatz & "PHOENIX_AUFRUF=" & utePHOENIX_Aufruf.Text.TrimEnd & Chr(27)
            ueDatensatz = ueDatensatz & "PHOENIX_PARAMETER1=" & utePHOENIX_Parameter1.Text.TrimEnd & Chr(27)

            drData("DATEN") = ueDatensatz

            ' The change is logged with the table before SchreibeGLPARAM runs. If logging throws,
            ' nothing is written and the method returns False.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterPHOENIX", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN BRIRILIO</summary>
    Private Function SpeichernBRIRILIO() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' Same row handling as PHOENIX: a new BRIRILIO row only when the table is empty,
            ' otherwise row 0 is overwritten.
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "BRIRILIO"
                drData("SO_NR") = "#"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            ' The record holds just two entries, the DMS switch and the trailing-trimmed call
            ' text.
            Dim ueDatensatz As String = ""

            If uchkBRIRILIO.Checked Then
                ueDatensatz = ueDatensatz & "BRIRILIO_DMS=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "BRIRILIO_DMS=NEIN" & Chr(27)
            End If

            ueDatensatz = ueDatensatz & "BRIRILIO_AUFRUF=" & uteBRIRILIO_Aufruf.Text.TrimEnd & Chr(27)

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterBRIRILIO", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function


    ''' <summary>WERTSCHREIBEN PGM</summary>
    Private Function SpeichernPGM() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' This record uses SO_NR "*" where PHOENIX and BRIRILIO use "#".
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "DOTNET_PROGRAMME"
                drData("SO_NR") = "*"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            ' Only PGM_STARTPOSITION is stored, OBENRECHTS when the box is checked and NORMAL
            ' otherwise.
            Dim ueDatensatz As String = ""

            If uchkPGMStartPosition.Checked Then
                ueDatensatz = ueDatensatz & "PGM_STARTPOSITION=OBENRECHTS" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "PGM_STARTPOSITION=NORMAL" & Chr(27)
            End If

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterPGM", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN PROXY</summary>
    Private Function SpeichernPROXY() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "PROXY"
                drData("SO_NR") = "*"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            ' IP and port are stored exactly as typed, without trimming.
            Dim ueDatensatz As String = ""

            ueDatensatz = ueDatensatz & "PROXY_IP=" & utePROXY_IP.Text & Chr(27)
            ueDatensatz = ueDatensatz & "PROXY_PORT=" & utePROXY_PORT.Text & Chr(27)
            ueDatensatz = ueDatensatz & "PROXY_ANMELDUNG=" & GLModule.iBSStr(uosPROXY_ANMELDUNG.Value) & Chr(27)
            ' User and password entries are appended only for the login mode FEST. Since DATEN is
            ' replaced whole, choosing any other mode drops previously stored credentials from the
            ' record.
            If GLModule.iBSStr(uosPROXY_ANMELDUNG.Value) = "FEST" Then
                ueDatensatz = ueDatensatz & "PROXY_USER=" & utePROXY_USER.Text & Chr(27)
                ueDatensatz = ueDatensatz & "PROXY_PWD=" & utePROXY_PWD.Text & Chr(27)
            End If

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterPROXY", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN Passworte</summary>
    Private Function SpeichernPW() As Boolean
        Try
            ' Each password goes to its own PW row keyed by SO_NR. The helper only stages the rows
            ' in dtGLPARAM; the single SchreibeGLPARAM below writes them together. The helper's
            ' Boolean result is not checked here.
            SpeichernPW_DataRow("BANKVERB", utePW_BANKVERB.Text)    '-- BankVerbindung
            SpeichernPW_DataRow("FIBUL1", utePW_FIBUL1.Text)        '-- FiBu L1, L2, L3, L4
            SpeichernPW_DataRow("FIBUL2", utePW_FIBUL2.Text)        '-- FiBu L1, L2, L3, L4
            SpeichernPW_DataRow("FIBUL3", utePW_FIBUL3.Text)        '-- FiBu L1, L2, L3, L4
            SpeichernPW_DataRow("FIBUL4", utePW_FIBUL4.Text)        '-- FiBu L1, L2, L3, L4

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterPW", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Finds or creates the PW row whose SO_NR equals ue_SO_NR and puts the encrypted password into
    ''' DATEN. It returns True on success and False after reporting an exception.
    ''' </summary>
    Private Function SpeichernPW_DataRow(ByVal ue_SO_NR As String, ByVal ue_PW As String) As Boolean
        Dim drData As DataRow = Nothing
        Try
            '-- Daten speichern...
            dtGLPARAM.DefaultView.RowFilter = "SO_NR='" & ue_SO_NR & "'"
            ' With no matching row a new one is added. Otherwise the first filtered row is
            ' updated, so a second row with the same SO_NR would stay untouched. The RowFilter
            ' stays set on DefaultView after the method returns.
            If dtGLPARAM.DefaultView.Count = 0 Then
                '-- Neu
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "PW"
                drData("SO_NR") = ue_SO_NR
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                '-- Update
                drData = dtGLPARAM.DefaultView(0).Row
            End If

            '-- Verschlüsseln
            If ue_PW.Trim <> "" Then
                ' The untrimmed text is encrypted with the key name "PW". The result is read from
                ' the shared StringVerschluesselt property, so the read must follow this call
                ' directly.
                Call CLS_IBSCrypt.Verschluesseln(True, ue_PW, "PW")
                drData("DATEN") = CLS_IBSCrypt.StringVerschluesselt
            Else
                ' Blank or whitespace-only input stores an empty DATEN instead of an encrypted
                ' value, for example "   " becomes "".
                drData("DATEN") = ""
            End If

            Return True

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>WERTSCHREIBEN PWD</summary>
    Private Function SpeichernPWD() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' The PASSWORT record is found or created the same way as the other single-row
            ' records, reusing row 0 when one exists.
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "PASSWORT"
                drData("SO_NR") = "*"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            ' Only PWD_SICHERHEIT is stored, JA or NEIN depending on the checkbox.
            Dim ueDatensatz As String = ""

            '-- PW-Sicherheit
            If uchkPWDSicherheit.Checked Then
                ueDatensatz = ueDatensatz & "PWD_SICHERHEIT=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "PWD_SICHERHEIT=NEIN" & Chr(27)
            End If

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterPWD", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN SDS</summary>
    Private Function SpeichernSDS() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' The TELLERIO_SDS record uses SO_NR "#".
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "TELLERIO_SDS"
                drData("SO_NR") = "#"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            Dim ueDatensatz As String = ""
            ' Value.ToString throws when the option set has no value. The Catch then reports it
            ' and the method returns False without saving.
            ueDatensatz = ueDatensatz & "TELLERIO_SDS=" & uosIBS_SDS.Value.ToString & Chr(27)
            ' The SDS switches use J/N and T/F flags rather than the JA/NEIN used by the other
            ' records, so readers of these keys must expect those letters.
            If uchkSDS_JedeAdresse.Checked Then
                ueDatensatz = ueDatensatz & "SDS_JEDEADRESSE=J" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "SDS_JEDEADRESSE=N" & Chr(27)
            End If

            If uchkSDS_DebKred2SDS.Checked Then
                ueDatensatz = ueDatensatz & "SDS_DEBKRED2SDS=J" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "SDS_DEBKRED2SDS=N" & Chr(27)
            End If
            If uchkSDS_ARCHIV.Checked Then
                ueDatensatz = ueDatensatz & "SDS_ARCHIV=T" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "SDS_ARCHIV=F" & Chr(27)
            End If

            ' The INI path and the keyword texts are stored with both leading and trailing blanks
            ' trimmed.
            ueDatensatz = ueDatensatz & "SDS_PFAD_INI=" & uteSDS_PFAD_INI.Text.Trim & Chr(27)

            ueDatensatz = ueDatensatz & "SDS_RG_KENNWORT=" & uteSDS_RG_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_ZV_KENNWORT=" & uteSDS_ZV_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_MAHNUNG_KENNWORT=" & uteSDS_MAHNUNG_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_FSB_KENNWORT=" & uteSDS_FSB_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_SB_KENNWORT=" & uteSDS_SB_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_NACHRICHT_KENNWORT=" & uteSDS_NACHRICHT_KENNWORT.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_BV_KENNWORT=" & uteSDS_BV_KENNWORT.Text.Trim & Chr(27)

            ' The numeric editor values pass through GLModule.iBSStr before being appended.
            ueDatensatz = ueDatensatz & "SDS_ZB_FIRMA=" & GLModule.iBSStr(uneSDS_ZB_FIRMA.Value) & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_ZB_DEB=" & GLModule.iBSStr(uneSDS_ZB_DEB.Value) & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_ZB_KRED=" & GLModule.iBSStr(uneSDS_ZB_KRED.Value) & Chr(27)

            ' The prefix keeps leading blanks because only TrimEnd is applied.
            ueDatensatz = ueDatensatz & "SDS_PRAEFIX=" & uteSDS_Praefix.Text.TrimEnd & Chr(27)
            ueDatensatz = ueDatensatz & "SDS_KLEINGROSS=" & GLModule.iBSStr(uosSDS_KleinGross.Value) & Chr(27)

            ' The SDS password is encrypted with the key name "SDS" even when it is empty. The
            ' encrypted text is the last entry and is not followed by a Chr(27) separator.
            CLS_IBSCrypt.Verschluesseln(True, uteSDS_Passwort.Text, "SDS")
            ueDatensatz = ueDatensatz & "SDS_PASSWORT=" & CLS_IBSCrypt.StringVerschluesselt

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterSDS", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN SMTP</summary>
    Private Function SpeichernSMTP() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' The SMTP record uses SO_NR "*" and reuses row 0 when the table is not empty.
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "SMTP"
                drData("SO_NR") = "*"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            Dim ueDatensatz As String = ""

            ' Sender name, address, server and port are stored untrimmed, exactly as entered.
            ueDatensatz = ueDatensatz & "SMTP_ENAME=" & uteSMTP_EName.Text & Chr(27)
            ueDatensatz = ueDatensatz & "SMTP_EADRESSE=" & uteSMTP_EAdresse.Text & Chr(27)
            ueDatensatz = ueDatensatz & "SMTP_SERVER=" & uteSMTP_Server.Text & Chr(27)
            ueDatensatz = ueDatensatz & "SMTP_PORT=" & uteSMTP_Port.Text & Chr(27)

            If uchkSMTP_EnableSsl.Checked Then
                ueDatensatz = ueDatensatz & "SMTP_ENABLESSL=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "SMTP_ENABLESSL=NEIN" & Chr(27)
            End If

            ' With security on, user and password are stored as entered.
            ' SMTP_AUTHENTIFIZIERUNGAUSADUSER=JA is added only when that box is checked; otherwise
            ' the key is left out rather than set to NEIN.
            If uchkSMTP_Sicherheit.Checked Then
                ueDatensatz = ueDatensatz & "SMTP_SICHERHEIT=JA" & Chr(27)
                ueDatensatz = ueDatensatz & "SMTP_BENUTZER=" & uteSMTP_Benutzer.Text & Chr(27)
                ueDatensatz = ueDatensatz & "SMTP_PASSWORT=" & uteSMTP_Passwort.Text & Chr(27)
                If uchkSMTP_AuthentifizierungAusADUSER.Checked Then
                    ueDatensatz = ueDatensatz & "SMTP_AUTHENTIFIZIERUNGAUSADUSER=JA" & Chr(27)
                End If
            Else
                ' Without security no credentials are stored and the AD-user key is written
                ' explicitly as NEIN.
                ueDatensatz = ueDatensatz & "SMTP_SICHERHEIT=NEIN" & Chr(27)
                ueDatensatz = ueDatensatz & "SMTP_AUTHENTIFIZIERUNGAUSADUSER=NEIN" & Chr(27)
            End If

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterSMTP", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN SONST</summary>
    Private Function SpeichernSONST() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' This method filters by IDENT instead of taking row 0, because the table can hold
            ' both the SONST and the DRUCK record at once.
            dtGLPARAM.DefaultView.RowFilter = "IDENT='SONST'"
            If dtGLPARAM.DefaultView.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "SONST"
                drData("SO_NR") = "#"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.DefaultView(0).Row
            End If

            Dim ueDatensatz As String = ""

            ' The logo path is trimmed on both sides.
            ueDatensatz = ueDatensatz & "PFAD_LOGO=" & uteSONST_LOGO.Text.Trim & Chr(27)

            '-- MitMitteilungen
            If uchkSONST_MitMitteilungen.Checked Then
                ueDatensatz = ueDatensatz & "MITMITTEILUNGEN=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "MITMITTEILUNGEN=NEIN" & Chr(27)
            End If

            '-- GLFirma.KBEZ anstatt Firmenname anzeigen
            If uchkSONST_GLFIRMA_KBEZ.Checked Then
                ueDatensatz = ueDatensatz & "GLFIRMA_KBEZ=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "GLFIRMA_KBEZ=NEIN" & Chr(27)
            End If

            ' The SONST row is filled before the filter is switched, because drData is reassigned
            ' to the DRUCK row right after.
            drData("DATEN") = ueDatensatz

            '-- Drucken...
            dtGLPARAM.DefaultView.RowFilter = "IDENT='DRUCK'"
            If dtGLPARAM.DefaultView.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "DRUCK"
                drData("SO_NR") = "VOREIN"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.DefaultView(0).Row
            End If

            ueDatensatz = ""
            ' ANZ_NUR_BENUTZER is T when the print manager should show only the user's own files,
            ' otherwise F.
            If uchkSONST_DruckVerwNurEigeneDateien.Checked Then
                ueDatensatz = ueDatensatz & "ANZ_NUR_BENUTZER=T" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "ANZ_NUR_BENUTZER=F" & Chr(27)
            End If

            drData("DATEN") = ueDatensatz

            ' A single log call and a single SchreibeGLPARAM cover both the SONST and the DRUCK
            ' row.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterSONST", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>WERTSCHREIBEN STARKE</summary>
    Private Function SpeichernSTARKE() As Boolean
        Try

            '-- Daten speichern...
            Dim drData As DataRow
            ' The STARKE record uses SO_NR "#", and as in the other single-row methods row 0 is
            ' overwritten when present.
            If dtGLPARAM.Rows.Count = 0 Then
                drData = dtGLPARAM.NewRow
                drData("FIRMA") = 0
                drData("IDENT") = "STARKE"
                drData("SO_NR") = "#"
                drData("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drData)
            Else
                drData = dtGLPARAM.Rows(0)
            End If

            Dim ueDatensatz As String = ""

            ' The checkbox for STARKE_DMS is named for the archive, but its value is stored under
            ' the DMS key as JA or NEIN.
            If uchkSTARKE_ARCHIV.Checked Then
                ueDatensatz = ueDatensatz & "STARKE_DMS=JA" & Chr(27)
            Else
                ueDatensatz = ueDatensatz & "STARKE_DMS=NEIN" & Chr(27)
            End If
            ' The loader path, server name, archive folder and masks are all trimmed on both sides
            ' before storing.
            ueDatensatz = ueDatensatz & "APLOADER_EXE=" & uteSTARKE_APLoaderEXE.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "SERVERNAME=" & uteSTARKE_ServerName.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "AUTOARCHIVVERZ=" & uteSTARKE_AutoArchivVerz.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "AUSZUGMASKE=" & uteSTARKE_AuszugMaske.Text.Trim & Chr(27)
            ueDatensatz = ueDatensatz & "NEMGFRGUTMASKE=" & uteSTARKE_NEMGFrGutMaske.Text.Trim & Chr(27)

            drData("DATEN") = ueDatensatz

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterSTARKE", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim FMerr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function
#End Region


End Class
