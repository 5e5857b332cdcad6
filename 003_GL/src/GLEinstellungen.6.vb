' Loads and saves settings rows of the GLPARAM table for a settings form, and sets the form up for
' the current customer and edit level. InitPGM must run first, because it gives the shared adapter
' daGLPARAM its insert, update and delete commands and fills the shared table dtGLPARAM. Each
' display method reloads dtGLPARAM through LeseGLPARAM for one IDENT with SO_NR "#", then spreads
' the DATEN text, a list of KEY=value entries, over the controls. Each save method packs the
' controls back into DATEN on the first row of dtGLPARAM, logs the change through
' SchreibeGLTABCHANGE and returns the result of SchreibeGLPARAM. Errors go to Fehlermeldung, and
' the save methods then return False.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLEinstellungen
    Inherits iBSForm

#Region "Methoden TABY|WINDREAM"
    ''' <summary>
    ''' Shows the DRATENEX settings in two steps: first the single settings row (SO_NR "#"), then
    ''' the LAST_RUN rows of the individual jobs.
    ''' </summary>
    Private Sub AnzeigenDRATENEX()

        Dim sLAST_RUN As String = ""
        Dim dt As New DataTable

        Try

            ' LeseGLPARAM clears dtGLPARAM first, so what follows sees only the DRATENEX rows with
            ' SO_NR "#".
            LeseGLPARAM(0, "DRATENEX", "#")

            ' Every control is blanked first, so no value from an earlier display is left behind
            ' when no usable settings row exists.
            utetabyaInterface.Text = ""
            utetabyakontrool.Text = ""
            utetabyaUser.Text = ""
            utetabyaPassword.Text = ""

            uchktabyaBST_totabya.Checked = False
            utetabyaBST_totabya.Text = ""
            uchktabyaGNR_fromtabya.Checked = False
            utetabyaGNR_fromtabya.Text = ""
            uchktabyaGNR_totabya.Checked = False
            utetabyaGNR_totabya.Text = ""
            uchktabyaBEW_fromtabya.Checked = False
            uchktabyaBEWEG_fromtabya.Checked = False
            uchktabyaBEWMG_fromtabya.Checked = False
            utetabyaBEW_fromtabya.Text = ""
            utetabyaBEWMG_fromtabya.Text = ""


            unetabyaERFKREIS.Value = Nothing
            udtetabyaBewegungenAb.Value = Nothing
            utetabyaBewegungenGNR.Text = ""
            utetabyaProtVerzeichnis.Text = ""
            utetabyaMailAn.Text = ""

            If Not dtGLPARAM Is Nothing Then
                ' Exactly one row is required; with zero rows, or with several, all fields keep
                ' the blank values set above.
                If dtGLPARAM.Rows.Count = 1 Then
                    utetabyaInterface.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_INTERFACE")
                    utetabyakontrool.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_KONTROOL")
                    utetabyaUser.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_USER")

                    ' The stored password is decrypted with the key text "dratenex", and the
                    ' decrypted result is read back from DecryptedString on the next line.
                    CLS_IBSCrypt.Entschluesseln(True, GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "DRATENEX_PASSWORD"), "dratenex")
                    utetabyaPassword.Text = CLS_IBSCrypt.DecryptedString

                    ' Only the exact value "JA" ticks a box; "NEIN", an absent key or any other
                    ' text leaves it unticked.
                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BST_TOTABYA") = "JA" Then
                        uchktabyaBST_totabya.Checked = True
                    Else
                        uchktabyaBST_totabya.Checked = False
                    End If

                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "GNR_FROMTABYA") = "JA" Then
                        uchktabyaGNR_fromtabya.Checked = True
                    Else
                        uchktabyaGNR_fromtabya.Checked = False
                    End If

                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "GNR_TOTABYA") = "JA" Then
                        uchktabyaGNR_totabya.Checked = True
                    Else
                        uchktabyaGNR_totabya.Checked = False
                    End If


                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BEW_FROMTABYA") = "JA" Then
                        uchktabyaBEW_fromtabya.Checked = True
                    Else
                        uchktabyaBEW_fromtabya.Checked = False
                    End If

                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BEWEG_FROMTABYA") = "JA" Then
                        uchktabyaBEWEG_fromtabya.Checked = True
                    Else
                        uchktabyaBEWEG_fromtabya.Checked = False
                    End If


                    If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "BEWMG_FROMTABYA") = "JA" Then
                        uchktabyaBEWMG_fromtabya.Checked = True
                    Else
                        uchktabyaBEWMG_fromtabya.Checked = False
                    End If


                    ' The ERFKREIS entry is converted with iBSInt before it goes into the numeric
                    ' editor.
                    unetabyaERFKREIS.Value = iBSInt(GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_ERFKREIS"))

                    Dim dBEWEGUNGENAB As Date = iBSDate(GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_BEWEGUNGENAB"))
                    ' The string literal is converted to a Date for this comparison. Only dates on
                    ' or after 01.01.2021 are shown; any earlier value leaves the date field
                    ' empty.
                    If dBEWEGUNGENAB >= "01.01.2021" Then
                        udtetabyaBewegungenAb.DateTime = dBEWEGUNGENAB
                    Else
                        udtetabyaBewegungenAb.Value = Nothing
                    End If

                    utetabyaBewegungenGNR.Text = iBSStr(GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_BEWEGUNGENGNR"))
                    utetabyaProtVerzeichnis.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_PROTVERZEICHNIS")
                    utetabyaMailAn.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "DRATENEX_MAILAN")


                End If
            End If


            ' This second read takes every DRATENEX row of company 0, whatever its SO_NR. Rows whose
            ' DATEN key is LAST_RUN hold the last run of one job, and SO_NR names that job.
            dt = DBZugriff.GetGLPARAM(0, "DRATENEX")
            For Each dr As DataRow In dt.Rows
                ' Splits on "=": for example, "LAST_RUN=abc" gives sDaten(0) "LAST_RUN" and
                ' sDaten(1) "abc". An entry without "=" yields a single element, and the length
                ' check below skips it.
                Dim sDaten() As String = iBSStr(dr("DATEN")).Split("=")
                If sDaten.Length >= 2 Then
                    If sDaten(0) = "LAST_RUN" Then
                        ' Trailing blanks are removed from SO_NR before it is matched against the
                        ' job names. A job with no matching Case gets no last-run text.
                        Select Case iBSStr(dr("SO_NR")).TrimEnd

                            Case "BST_TOTABYA"
                                utetabyaBST_totabya.Text = sDaten(1)

                            Case "GNR_FROMTABYA"
                                utetabyaGNR_fromtabya.Text = sDaten(1)

                            Case "GNR_TOTABYA"
                                utetabyaGNR_totabya.Text = sDaten(1)

                            Case "BEW_FROMTABYA"
                                utetabyaBEW_fromtabya.Text = sDaten(1)

                            Case "BEWMG_FROMTABYA"
                                utetabyaBEWMG_fromtabya.Text = sDaten(1)

                        End Select
                    End If
                End If
            Next


        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not passed on, so the form stays open
            ' with whatever fields were already filled.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            ' dt is created when it is declared, so it can be disposed here even when GetGLPARAM
            ' fails.
            dt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Shows the WINDREAM settings from the single row with SO_NR "#". There is no Try block here,
    ''' so an exception from GetItemID reaches the caller.
    ''' </summary>
    Private Sub AnzeigenWINDREAM()

        Dim sLAST_RUN As String = ""

        LeseGLPARAM(0, "WINDREAM", "#")

        ' The defaults are set before the read, so with zero rows or several the box stays
        ' unticked and the path stays empty.
        uchkWINDREAM.Checked = False
        uteWINDREAM_AufrufEXE.Text = ""

        If Not dtGLPARAM Is Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                'OP_DMS
                If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "WINDREAM_DMS") = "JA" Then
                    uchkWINDREAM.Checked = True
                End If
                uteWINDREAM_AufrufEXE.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "WINDREAM_AUFRUFEXE")

            End If
        End If


    End Sub

#End Region
#Region "Methoden"


    ''' <summary>
    ''' Switches the form between level 1, where saving is off and AufZuTabs gets True, and level 2,
    ''' where saving is on and AufZuTabs gets False. The test-mail group is enabled only at level 1,
    ''' and the end button reads "Ende" or "zurück" to match.
    ''' </summary>
    Private Sub Ebene()

        ' Any other value of iBSEbene leaves the buttons, the tabs and the test-mail group as they
        ' are.
        Select Case iBSEbene
            Case 1
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False
                AufZuTabs(True)
                grpSMTP_TestEmail.Enabled = True
            Case 2
                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
                AufZuTabs(False)
                grpSMTP_TestEmail.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Loads the GLPARAM rows for one company, IDENT and SO_NR into dtGLPARAM through the shared
    ''' adapter. When ue_ClearGLPARAM is False, the rows already in dtGLPARAM stay and the new ones
    ''' are added by Fill.
    ''' </summary>
    Private Sub LeseGLPARAM(ByVal ue_FIRMA As Integer, ByVal ue_IDENT As String, ByVal ue_SO_NR As String, Optional ByVal ue_ClearGLPARAM As Boolean = True)

        Dim cmdSelect As OdbcCommand = Nothing

        Try

            If ue_ClearGLPARAM = True Then
                dtGLPARAM.Clear()
            End If

            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            ' ODBC binds "?" placeholders by position, so the three Parameters.Add calls below
            ' must stay in the same order as FIRMA, IDENT and SO_NR appear here.
            cmdSelect.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ?" & _
                                    "   AND IDENT = ?" & _
                                    "   AND SO_NR = ?"
            cmdSelect.CommandType = CommandType.Text
            cmdSelect.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
            cmdSelect.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT
            cmdSelect.Parameters.Add("SO_NR", OdbcType.Char).Value = ue_SO_NR

            daGLPARAM.SelectCommand = cmdSelect

            ' After a failure here dtGLPARAM can be empty or partly filled, and callers such as
            ' AnzeigenDRATENEX then see a row count other than 1.
            daGLPARAM.Fill(dtGLPARAM)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If cmdSelect Is Nothing = False Then cmdSelect.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Loads every PW row of company 0, whatever its SO_NR, into dtGLPARAM. This replaces whatever
    ''' rows the table held before.
    ''' </summary>
    Private Sub LeseGLPARAM_PW()

        Dim cmdSelect As OdbcCommand = Nothing

        Try

            dtGLPARAM.Rows.Clear()

            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            cmdSelect.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0  " & _
                                    " AND IDENT = 'PW'"
            cmdSelect.CommandType = CommandType.Text

            daGLPARAM.SelectCommand = cmdSelect
            daGLPARAM.Fill(dtGLPARAM)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If cmdSelect Is Nothing = False Then cmdSelect.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the adapter and table that the other methods use, hides or shows tabs for the
    ''' customer abbreviation, and fills the test-mail sender list.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmdSelect As OdbcCommand = Nothing

        Try

            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            ' The FIRMA = -1 select gives the command builder a query over all GLPARAM columns
            ' from which it can derive the write commands.
            cmdSelect.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = -1"
            cmdSelect.CommandType = CommandType.Text

            daGLPARAM.SelectCommand = cmdSelect

            Dim cmdBuilder As New OdbcCommandBuilder(daGLPARAM)

            ' The derived commands are assigned to the adapter explicitly. They therefore stay in
            ' place when LeseGLPARAM and LeseGLPARAM_PW later replace only the SelectCommand. True
            ' makes the builder use column names for the parameter names.
            daGLPARAM.DeleteCommand = cmdBuilder.GetDeleteCommand(True)
            daGLPARAM.InsertCommand = cmdBuilder.GetInsertCommand(True)
            daGLPARAM.UpdateCommand = cmdBuilder.GetUpdateCommand(True)
            daGLPARAM.Fill(dtGLPARAM)


#Region "ELO Dorverio"
            ' Every customer ELO tab is hidden first, so at most one stays visible after the
            ' checks below. A customer abbreviation not listed here shows no ELO tab at all.
            utcPGM.Tabs("ELO-VELRENIX").Visible = False
            utcPGM.Tabs("ELO-KUNDE").Visible = False
            utcPGM.Tabs("ELO-HLT").Visible = False
            utcPGM.Tabs("ELO-PRIVITO").Visible = False
            utcPGM.Tabs("ELO-RENBELIO").Visible = False
            utcPGM.Tabs("ELO-MELLAVIO").Visible = False
            utcPGM.Tabs("ELO-OAT").Visible = False
            utcPGM.Tabs("ELO-TORTATIX").Visible = False
            utcPGM.Tabs("ELO-OBLALIA_HL").Visible = False

            utcPGM.Tabs("DRATENEX").Visible = True


            If iBSVariable.GLDLLVar.KundenKuerzel = "DORVERIO" Then
                ' DORVERIO, RENTEZO and SOLDEVEL share the tab "ELO-KUNDE". Each branch sets the
                ' tab title and shows only the panels that belong to that customer.
                utcPGM.Tabs("ELO-KUNDE").Text = "ELO - Dorverio"
                utcPGM.Tabs("ELO-KUNDE").Visible = True
                panEloRentezo.Visible = False
                panEloSoldevel.Visible = False
                grpEloKundeStempel.Visible = False
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "RENTEZO" Then
                utcPGM.Tabs("ELO-KUNDE").Text = "ELO - Rentezo"
                utcPGM.Tabs("ELO-KUNDE").Visible = True
                panEloRentezo.Visible = True
                panEloSoldevel.Visible = False
                grpEloKundeStempel.Visible = False
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "TORTATIX" Then
                utcPGM.Tabs("ELO-TORTATIX").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "OBLALIA_HL" Then
                utcPGM.Tabs("ELO-OBLALIA_HL").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" Then
                utcPGM.Tabs("ELO-KUNDE").Text = "ELO - Soldevel"
                utcPGM.Tabs("ELO-KUNDE").Visible = True
                panEloRentezo.Visible = False
                panEloSoldevel.Visible = True
                grpEloKundeStempel.Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "VELRENIX" Then
                utcPGM.Tabs("ELO-VELRENIX").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "HLT" Then
                utcPGM.Tabs("ELO-HLT").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "EDV-PRIVITO" Then
                utcPGM.Tabs("ELO-PRIVITO").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "RENBELIO" Then
                utcPGM.Tabs("ELO-RENBELIO").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "MELLAVIO" Then
                utcPGM.Tabs("ELO-MELLAVIO").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "OAT" Then
                utcPGM.Tabs("ELO-OAT").Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "GIO" Then
                ' For GIO, text is only appended to the checkbox label; no tab is shown.
                uchktabyaGNR_fromtabya.Text += " (mit Bereitstellung für Access)"
            End If

#End Region

            If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                grpSTARKE_Bellefen.Visible = True
            Else
                grpSTARKE_Bellefen.Visible = False
            End If

            'Test SMTP-Versand
            Dim dtAdUser As DataTable = DBZugriff.GetADUSER
            Dim drADUser As DataRow
            ' An extra row is added to the user list: its BENUTZER is DBNull, so picking
            ' "angemeldeter Benutzer" gives the combo a null value instead of an actual user.
            drADUser = dtAdUser.NewRow
            drADUser.Item("BENUTZER") = DBNull.Value
            drADUser.Item("NAME") = "angemeldeter Benutzer"
            dtAdUser.Rows.Add(drADUser)
            ucboSMTP_TestAls.DataSource = dtAdUser
            ucboSMTP_TestAls.DisplayMember = "NAME"
            ucboSMTP_TestAls.ValueMember = "BENUTZER"


        Catch ex As Exception
            ' Unlike the other methods, this one shows the error in a message box directly instead
            ' of going through Fehlermeldung.
            MessageBox.Show("Fehler in InitPGM (GLPARAM). [" & ex.Message & "]", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Saves the AMAGNO settings into the first row of dtGLPARAM. It expects dtGLPARAM to hold the
    ''' AMAGNO row from an earlier LeseGLPARAM, because any row found there has its DATEN
    ''' overwritten.
    ''' </summary>
    Private Function SpeichernAMAGNO() As Boolean

        Try

            Dim drGLPARAM As DataRow

            ' With no row loaded, a new row is created with the key FIRMA 0, IDENT "AMAGNO" and
            ' SO_NR "#", the same key that the display methods read.
            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "AMAGNO"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If

            Dim sDaten As String = ""

            If uchkAMAGNO.Checked = True Then
                ' Each entry is KEY=value followed by Chr(27). For example, a ticked box with the
                ' call text "abc" gives "AMAGNO_DMS=JA", Chr(27), "AMAGNO_AUFRUF=abc", Chr(27).
                sDaten &= "AMAGNO_DMS=JA" & Chr(27)
            Else
                sDaten &= "AMAGNO_DMS=NEIN" & Chr(27)
            End If
            sDaten &= "AMAGNO_AUFRUF=" & uteAMAGNO_Aufruf.Text.TrimEnd & Chr(27)

            ' The whole DATEN text is replaced, so any key not written above is gone from the row
            ' after saving.
            drGLPARAM.Item("DATEN") = sDaten

            ' The change is logged while the edited row is still pending, before SchreibeGLPARAM
            ' writes the table.
            SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterAMAGNO", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()


        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally


        End Try

    End Function

    ''' <summary>
    ''' Saves the DOCUWARE settings the same way as SpeichernAMAGNO: it either creates the FIRMA 0,
    ''' IDENT "DOCUWARE", SO_NR "#" row or overwrites DATEN on the first row loaded.
    ''' </summary>
    Private Function SpeichernDOCUWARE() As Boolean

        Try

            Dim drGLPARAM As DataRow

            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "DOCUWARE"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If

            Dim sDaten As String = ""

            If uchkDocuWare.Checked = True Then
                sDaten &= "DOCUWARE_DMS=JA" & Chr(27)
            Else
                sDaten &= "DOCUWARE_DMS=NEIN" & Chr(27)
            End If
            ' Trailing blanks are cut from the path and the parameter text; leading blanks are
            ' kept.
            sDaten &= "DOCUWARE_AUFRUFEXE=" & uteDocuWare_AufrufEXE.Text.TrimEnd & Chr(27)
            sDaten &= "DOCUWARE_PARAMETER1=" & uteDocuWare_Parameter1.Text.TrimEnd & Chr(27)

            drGLPARAM.Item("DATEN") = sDaten

            SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterDOCUWARE", "GLPARAM", dtGLPARAM, Nothing)

            Return SchreibeGLPARAM()


        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally


        End Try

    End Function

    ''' <summary>
    ''' Saves the DOKUBIT settings in the same pattern, with the call text, the two parameter texts
    ''' and the directory as separate Chr(27)-ended entries.
    ''' </summary>
    Private Function SpeichernDOKUBIT() As Boolean

        Try

            Dim drGLPARAM As DataRow

            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "DOKUBIT"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If

            Dim sDaten As String = ""

            If uchkDOKUBIT.Checked = True Then
                sDaten &= "DOKUBIT_DMS=JA" & Chr(27)
            Else
                sDaten &= "DOKUBIT_DMS=NEIN" & Chr(27)
            End If
            sDaten &= "DOKUBIT_AUFRUF=" & uteDokuBit_Aufruf.Text.TrimEnd & Chr(27)
            sDaten &= "DOKUBIT_PARAMETERER=" & uteDokuBit_ParameterER.Text.TrimEnd & Chr(27)
            sDaten &= "DOKUBIT_PARAMETERAR=" & uteDokuBit_ParameterAR.Text.TrimEnd & Chr(27)

            sDaten &= "DOKUBIT_VERZEICHNIS=" & uteDOKUBIT_Verzeichnis.Text.TrimEnd & Chr(27)

            drGLPARAM.Item("DATEN") = sDaten

            SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterDOKUBIT", "GLPARAM", dtGLPARAM, Nothing)

            ' The caller receives the Boolean result of SchreibeGLPARAM; an exception on the way
            ' returns False after Fehlermeldung.
            Return SchreibeGLPARAM()


        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally


        End Try

    End Function

#End Region

End Class
