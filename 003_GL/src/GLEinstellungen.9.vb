' Holds the save routines for the DRATENEX and WINDREAM settings tabs, plus the form's event
' wiring that switches between a viewing level (iBSEbene 1) and an editing level (iBSEbene 2). Any
' checkbox or option change moves the form to level 2. The Save button then dispatches on the
' active tab key to a Speichern routine. The End button either closes the form or dispatches to
' the matching Anzeigen routine before returning to level 1. Both save routines shown here build a
' key=value string in the DATEN column of dtGLPARAM, log it through VerwalteGLTABCHANGE, and push
' it through SchreibeGLPARAM. The ODBC connection is opened in Load and closed in FormClosing.
Imports GL.GLModule
Imports GL.iBSVariable
Imports sev.DTA
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports CYLARIA.ENTW.iBS


Partial Public Class GLEinstellungen
    Inherits iBSForm
#Region "Funktionen"

    ''' <summary>
    ''' Serialises every DRATENEX tab control into one string in DATEN and returns True only if
    ''' SchreibeGLPARAM succeeds. Each entry is NAME=value followed by Chr(27) (ESC) as separator,
    ''' e.g. "DRATENEX_USER=abc" &amp; Chr(27); checkboxes become JA or NEIN.
    ''' </summary>
    Private Function SpeichernDRATENEX() As Boolean
        Dim sChangeDATEN As String
        Dim drTemp As DataRow = Nothing
        Dim gespeichert As Boolean = False

        Try
            sChangeDATEN = ""
            ' When dtGLPARAM has no row yet, a fresh row is seeded with FIRMA 0, IDENT "DRATENEX"
            ' and the fixed SO_NR/U_VERSION markers; otherwise the first row is overwritten.
            If dtGLPARAM.Rows.Count = 0 Then
                drTemp = dtGLPARAM.NewRow
                drTemp.Item("FIRMA") = 0
                drTemp.Item("IDENT") = "DRATENEX"
                drTemp.Item("SO_NR") = "#"
                drTemp.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drTemp)
            Else
                drTemp = dtGLPARAM.Rows(0)
            End If

            sChangeDATEN = ""
            ' Strips a single trailing slash after trailing blanks are removed, and writes the
            ' result back into the control, so "x/ " becomes "x" but "x//" becomes "x/".
            If utetabyaInterface.Text.TrimEnd.EndsWith("/") Then
                utetabyaInterface.Text = Mid(utetabyaInterface.Text.TrimEnd, 1, utetabyaInterface.Text.TrimEnd.Length - 1)
            End If
            If utetabyakontrool.Text.TrimEnd.EndsWith("/") Then
                utetabyakontrool.Text = Mid(utetabyakontrool.Text.TrimEnd, 1, utetabyakontrool.Text.TrimEnd.Length - 1)
            End If
            sChangeDATEN = sChangeDATEN & "DRATENEX_INTERFACE=" + utetabyaInterface.Text.Trim + Chr(27)
            sChangeDATEN = sChangeDATEN & "DRATENEX_KONTROOL=" + utetabyakontrool.Text.Trim + Chr(27)
            sChangeDATEN = sChangeDATEN & "DRATENEX_USER=" + utetabyaUser.Text.Trim + Chr(27)
            ' The password is passed through CLS_IBSCrypt.Verschluesseln with the "dratenex"
            ' argument, and only the resulting StringVerschluesselt text goes into DATEN.
            CLS_IBSCrypt.Verschluesseln(True, utetabyaPassword.Text, "dratenex")
            sChangeDATEN = sChangeDATEN & "DRATENEX_PASSWORD=" + CLS_IBSCrypt.StringVerschluesselt + Chr(27)
            If uchktabyaBST_totabya.Checked Then
                sChangeDATEN = sChangeDATEN & "BST_TOTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "BST_TOTABYA=NEIN" & Chr(27)
            End If
            If uchktabyaGNR_fromtabya.Checked Then
                sChangeDATEN = sChangeDATEN & "GNR_FROMTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "GNR_FROMTABYA=NEIN" & Chr(27)
            End If
            If uchktabyaGNR_totabya.Checked Then
                sChangeDATEN = sChangeDATEN & "GNR_TOTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "GNR_TOTABYA=NEIN" & Chr(27)
            End If
            If uchktabyaBEW_fromtabya.Checked Then
                sChangeDATEN = sChangeDATEN & "BEW_FROMTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "BEW_FROMTABYA=NEIN" & Chr(27)
            End If
            If uchktabyaBEWEG_fromtabya.Checked Then
                sChangeDATEN = sChangeDATEN & "BEWEG_FROMTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "BEWEG_FROMTABYA=NEIN" & Chr(27)
            End If
            If uchktabyaBEWMG_fromtabya.Checked Then
                sChangeDATEN = sChangeDATEN & "BEWMG_FROMTABYA=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "BEWMG_FROMTABYA=NEIN" & Chr(27)
            End If

            sChangeDATEN = sChangeDATEN & "DRATENEX_ERFKREIS=" + iBSInt(unetabyaERFKREIS.Value).ToString & Chr(27)

            ' An empty date control still writes the key with an empty value, so the entry is
            ' always present; a set date is formatted as two-digit day and month and a four-digit
            ' year separated by dots.
            If udtetabyaBewegungenAb.Value IsNot Nothing Then
                sChangeDATEN = sChangeDATEN & "DRATENEX_BEWEGUNGENAB=" + udtetabyaBewegungenAb.DateTime.ToString("dd.MM.yyyy") & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "DRATENEX_BEWEGUNGENAB=" & Chr(27)
            End If
            sChangeDATEN = sChangeDATEN & "DRATENEX_BEWEGUNGENGNR=" + utetabyaBewegungenGNR.Text.Trim + Chr(27)
            sChangeDATEN = sChangeDATEN & "DRATENEX_PROTVERZEICHNIS=" + utetabyaProtVerzeichnis.Text.Trim + Chr(27)
            sChangeDATEN = sChangeDATEN & "DRATENEX_MAILAN=" + utetabyaMailAn.Text.Trim + Chr(27)
            drTemp.Item("DATEN") = sChangeDATEN
            ' The change log is written before the adapter update, while dtGLPARAM still carries
            ' its pending row changes; DataAdapter.Update accepts those changes by default once it
            ' succeeds.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "Parametertabya", "GLPARAM", dtGLPARAM, Nothing)
            gespeichert = SchreibeGLPARAM()
            ' The shared GLDLLVar values are refreshed only after a successful write, so a failed
            ' save leaves the running session on the previous settings; the password is kept there
            ' as entered rather than encrypted.
            If gespeichert Then
                GLDLLVar.dratenex_Interface = utetabyaInterface.Text.Trim
                GLDLLVar.dratenex_kontrool = utetabyakontrool.Text.Trim
                GLDLLVar.dratenex_User = utetabyaUser.Text.Trim
                GLDLLVar.dratenex_Password = _utetabyaPassword.Text
            End If

            Return gespeichert

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            ' Any exception is reported through Fehlermeldung, and False keeps the form at the
            ' editing level in btnSpeichern_Click.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as SpeichernDRATENEX with only two entries, the WINDREAM_DMS flag (JA/NEIN) and
    ''' the WINDREAM_AUFRUFEXE path with trailing blanks removed.
    ''' </summary>
    Private Function SpeichernWINDREAM() As Boolean
        Dim sChangeDATEN As String
        Dim drTemp As DataRow

        Try

            If dtGLPARAM.Rows.Count = 0 Then
                drTemp = dtGLPARAM.NewRow
                drTemp.Item("FIRMA") = 0
                drTemp.Item("IDENT") = "WINDREAM"
                drTemp.Item("SO_NR") = "#"
                drTemp.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drTemp)
            Else
                drTemp = dtGLPARAM.Rows(0)
            End If

            sChangeDATEN = ""
            If uchkWINDREAM.Checked Then
                sChangeDATEN = sChangeDATEN & "WINDREAM_DMS=JA" & Chr(27)
            Else
                sChangeDATEN = sChangeDATEN & "WINDREAM_DMS=NEIN" & Chr(27)
            End If
            sChangeDATEN = sChangeDATEN & "WINDREAM_AUFRUFEXE=" & uteWINDREAM_AufrufEXE.Text.TrimEnd & Chr(27)

            drTemp.Item("DATEN") = sChangeDATEN

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, "ParameterWINDREAM", "GLPARAM", dtGLPARAM, Nothing)
            ' The result of the database write becomes the routine's result; the log entry above
            ' is written in either case.
            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes every pending change in dtGLPARAM through daGLPARAM. On any failure it shows a
    ''' generic error box titled with the form caption and returns False instead of rethrowing.
    ''' </summary>
    Private Function SchreibeGLPARAM() As Boolean

        Try
            daGLPARAM.Update(dtGLPARAM)
            Return True
        Catch ex As Exception
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text,
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

#End Region

#Region "Events"

    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only a non-modal form launched from the menu program is moved to the stored
            ' StartPosX/StartPosY; a modal form keeps its default placement.
            If Modal Then
            Else
                If GLDLLVar.MitMenueProgramm Then
                    Me.SetDesktopLocation(StartPosX, StartPosY)
                End If
            End If

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")

            cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
            ' The connection stays open for the whole life of the form and is closed in
            ' FormClosing.
            cnnPGMDBIBS.Open()

            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque

            ' KeineEvents is cleared only after InitPGM and AnzeigenELSTER have filled the
            ' controls, so the checkbox guard below ignores state changes made while loading.
            InitPGM()
            AnzeigenELSTER()
            KeineEvents = False
            iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    Private Sub EINSTGEEIN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            'Verbindung schließen
            cnnPGMDBIBS.Close()

            ' A non-empty ELOAPITicket means an ELO API session was opened on this form, and it is
            ' logged out on close.
            If ELOAPITicket <> "" Then
                DMSELO.ELOAPI_LOGOUT(ELOAPITicket)
            End If

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click


        ' At level 1 nothing is being edited and the form closes. At level 2 the active tab's
        ' Anzeigen routine is called to discard the edits, and the form returns to level 1.
        If iBSEbene = 1 Then
            Close()
        ElseIf iBSEbene = 2 Then
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "AMAGNO"
                    AnzeigenAMAGNO()
                Case "DOCUWARE"
                    AnzeigenDOCUWARE()
                Case "DOKUBIT"
                    AnzeigenDOKUBIT()
                Case "ELO"
                    AnzeigenELO()
                ' All the ELO customer variants share one routine, and the key list here must
                ' match the one in btnSpeichern_Click.
                Case "ELO-KUNDE", "ELO-RENBELIO", "ELO-VELRENIX", "ELO-HLT", "ELO-PRIVITO", "ELO-TORTATIX", "ELO-MELLAVIO", "ELO-OAT", "ELO-OBLALIA_HL"
                    AnzeigenELO_KUNDE()
                Case "ELSTER"
                    AnzeigenELSTER()
                Case "ENAIO"
                    AnzeigenENAIO()
                Case "BRIRILIO"
                    AnzeigenBRIRILIO()
                Case "PROXY"
                    AnzeigenPROXY()
                Case "PGM"
                    AnzeigenPGM()
                Case "PHOENIX"
                    AnzeigenPHOENIX()
                Case "PW"
                    AnzeigenPW()
                Case "PWD"
                    AnzeigenPWD()
                Case "SDS"
                    AnzeigenSDS()
                Case "SMTP"
                    AnzeigenSMTP()
                Case "SONST"
                    AnzeigenSONST()
                Case "STARKE"
                    AnzeigenSTARKE()
                Case "DRATENEX"
                    AnzeigenDRATENEX()
                Case "WINDREAM"
                    AnzeigenWINDREAM()
            End Select

            iBSEbene = 1
            Ebene()
        End If
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        ' The flag starts as True, so a tab key with no case here still counts as saved and
        ' returns the form to level 1.
        Dim SpeichernOK As Boolean = True
        Select Case utcPGM.ActiveTab.Key.ToUpper
            Case "AMAGNO"
                SpeichernOK = SpeichernAMAGNO()
            Case "DOCUWARE"
                SpeichernOK = SpeichernDOCUWARE()
            Case "DOKUBIT"
                SpeichernOK = SpeichernDOKUBIT()
            Case "ELO"
                SpeichernOK = SpeichernELO()
            Case "ELO-KUNDE", "ELO-RENBELIO", "ELO-VELRENIX", "ELO-HLT", "ELO-PRIVITO", "ELO-TORTATIX", "ELO-MELLAVIO", "ELO-OAT", "ELO-OBLALIA_HL"
                SpeichernOK = SpeichernELO_KUNDE()
            Case "ELSTER"
                SpeichernOK = SpeichernELSTER()
            Case "ENAIO"
                SpeichernOK = SpeichernENAIO()
            Case "BRIRILIO"
                SpeichernOK = SpeichernBRIRILIO()
            Case "PROXY"
                SpeichernOK = SpeichernPROXY()
            Case "PGM"
                SpeichernOK = SpeichernPGM()
            Case "PHOENIX"
                SpeichernOK = SpeichernPHOENIX()
            Case "PW"
                SpeichernOK = SpeichernPW()
            Case "PWD"
                SpeichernOK = SpeichernPWD()
            Case "SDS"
                SpeichernOK = SpeichernSDS()
            Case "SMTP"
                SpeichernOK = SpeichernSMTP()
            Case "SONST"
                SpeichernOK = SpeichernSONST()
            Case "STARKE"
                SpeichernOK = SpeichernSTARKE()
            Case "DRATENEX"
                SpeichernOK = SpeichernDRATENEX()
            Case "WINDREAM"
                SpeichernOK = SpeichernWINDREAM()
        End Select
        If SpeichernOK Then
            ' Every key starting with "ELO", including the customer variants, triggers
            ' CheckArchivSystemELO(False) after a successful save.
            If utcPGM.ActiveTab.Key.ToUpper.StartsWith("ELO") Then
                CheckArchivSystemELO(False)
            End If

            ' On a failed save the form stays at level 2, so the user can correct the input or
            ' discard it with End.
            iBSEbene = 1
            Ebene()
        End If
    End Sub

    ''' <summary>
    ''' Vetoes the check-state change of the listed checkboxes when the form is in NurAnzeigen mode,
    ''' unless KeineEvents is set, in which case programmatic changes pass through.
    ''' </summary>
    Private Sub uchkFelder_BeforeCheckStateChanged(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uchkPWDSicherheit.BeforeCheckStateChanged, uchkPGMStartPosition.BeforeCheckStateChanged, uchkSDS_ARCHIV.BeforeCheckStateChanged, uchkSTARKE_ARCHIV.BeforeCheckStateChanged, uchkSONST_MitMitteilungen.BeforeCheckStateChanged, uchkSDS_JedeAdresse.BeforeCheckStateChanged, uchkSONST_DruckVerwNurEigeneDateien.BeforeCheckStateChanged, uchkSMTP_Sicherheit.BeforeCheckStateChanged, uchkSMTP_AuthentifizierungAusADUSER.BeforeCheckStateChanged, uchkSONST_GLFIRMA_KBEZ.BeforeCheckStateChanged, uchkSDS_DebKred2SDS.BeforeCheckStateChanged, uchkSMTP_EnableSsl.BeforeCheckStateChanged
        If KeineEvents Then
            Exit Sub
        End If
        If NurAnzeigen Then e.Cancel = True
    End Sub

    Private Sub uchkFelder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uchkENAIO.CheckedChanged, uchkBRIRILIO.CheckedChanged, uchkPHOENIX.CheckedChanged, uchkDOKUBIT.CheckedChanged, uchkDocuWare.CheckedChanged,
         uchktabyaGNR_totabya.CheckedChanged, uchktabyaGNR_fromtabya.CheckedChanged, _
         uchktabyaBEW_fromtabya.CheckedChanged, uchktabyaBEWEG_fromtabya.CheckedChanged, uchktabyaBEWMG_fromtabya.CheckedChanged, _
         uchktabyaBST_totabya.CheckedChanged, uchkELO_ProtokollErweitert.CheckedChanged,
         uchkPGMStartPosition.CheckedChanged, uchkPWDSicherheit.CheckedChanged, uchkELSTER_PATHerweitern.CheckedChanged,
         uchkSDS_ARCHIV.CheckedChanged, uchkSDS_JedeAdresse.CheckedChanged,
         uchkSMTP_AuthentifizierungAusADUSER.CheckedChanged, uchkSMTP_Sicherheit.CheckedChanged, uchkSMTP_EnableSsl.CheckedChanged,
         uchkSTARKE_ARCHIV.CheckedChanged, uchkSONST_GLFIRMA_KBEZ.CheckedChanged, uchkSONST_DruckVerwNurEigeneDateien.CheckedChanged,
         uchkSONST_MitMitteilungen.CheckedChanged, uchkWINDREAM.CheckedChanged, uchkSDS_DebKred2SDS.CheckedChanged, uchkELO_IndexserverRunAs.CheckedChanged,
         uchkELO_NWBC.CheckedChanged,
         uchkAMAGNO.CheckedChanged
        ' Any change in the listed controls switches the form to editing level 2, which
        ' btnSpeichern_Click and btnEnde_Click later resolve.
        iBSEbene = 2
        Ebene()
        ' The SMTP user and password fields, and the option to take authentication from the AD
        ' user, are editable only while uchkSMTP_Sicherheit is checked.
        If sender Is uchkSMTP_Sicherheit Then
            If uchkSMTP_Sicherheit.Checked Then
                uteSMTP_Benutzer.ReadOnly = False
                uteSMTP_Passwort.ReadOnly = False
                uchkSMTP_AuthentifizierungAusADUSER.Enabled = True
            Else
                uteSMTP_Benutzer.ReadOnly = True
                uteSMTP_Passwort.ReadOnly = True
                uchkSMTP_AuthentifizierungAusADUSER.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Option set changes have no extra logic; they only mark the form as being edited.
    ''' </summary>
    Private Sub uosFelder_ValueChanged(sender As System.Object, e As System.EventArgs) Handles uosELO.ValueChanged, uosELO_JavaClient.ValueChanged, uosIBS_SDS.ValueChanged, uosSDS_KleinGross.ValueChanged
        iBSEbene = 2
        Ebene()
    End Sub

#End Region

End Class
