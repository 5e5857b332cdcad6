' Rebuilds rows of the KABMEK and KABMET tables from archived records, one record string per call.
' Each method reads named fields out of the record with GetItemID, fills a new DataRow, adds it to
' the form's shared DataTable and writes it to the database with that table's data adapter. The
' firm always comes from FA_NEU, and the project comes from PR_NEU whenever that is non-empty.
' When Projekt_überschreiben is set, the existing row with the same firm, project and BLATT is
' deleted over cnnPGMKAIBS before the insert. Flags, table presence and connection are read from
' form state, so they must be set before the first call.
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"

#End Region


#Region "Datenbanken fuellen"
    ''' <summary>
    ''' Restores one KABMEK record and writes it at once. Failures are reported through
    ''' GL.Fehlermeldung and never raised to the caller, so a batch loop keeps going after a bad
    ''' record.
    ''' </summary>
    Private Sub L_REARCHIV_KABMEK(ByVal _satz As String)

        ' Skips silently when KABMEK is flagged missing or CB_MAS is off; no row is built and
        ' nothing is deleted.
        If kabmek_fehlt = True Then Exit Sub
        If CB_MAS = False Then Exit Sub

        ' Pumps pending window messages once per record so the form stays responsive during a long
        ' restore.
        System.Windows.Forms.Application.DoEvents()

        Try

            Dim PR_WORK As String
            PR_WORK = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim()

            ' A non-empty PR_NEU moves every restored record into that one project, replacing the
            ' project stored in the record.
            If PR_NEU = "" Then
            Else
                PR_WORK = PR_NEU
            End If

            'Projekt mit einem Muster vergleichen
            L_MUSTER(PR_WORK)

            Dim NEWROW_KABMEK As DataRow
            ' NewRow only gives the row the table's columns; it joins dtKABMEK at Rows.Add, so an
            ' exception before then leaves the table untouched.
            NEWROW_KABMEK = dtKABMEK.NewRow

            ' The firm is never taken from the record, so records always land in the target firm
            ' FA_NEU.
            NEWROW_KABMEK.Item("FIRMA") = FA_NEU
            NEWROW_KABMEK.Item("PROJEKT") = PR_WORK
            NEWROW_KABMEK.Item("BLATT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BLATT")).Trim()

            ' The delete runs before the insert and uses the same firm, project and BLATT values
            ' as the new row, so the restored sheet replaces any existing one. A failed delete is
            ' swallowed and the insert still follows.
            If Projekt_überschreiben = True Then
                Using cmdDEL As New System.Data.Odbc.OdbcCommand
                    Try
                        cmdDEL.Connection = cnnPGMKAIBS
                        cmdDEL.Parameters.Clear()
                        cmdDEL.CommandText = "DELETE KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        cmdDEL.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = FA_NEU
                        cmdDEL.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PR_WORK
                        cmdDEL.Parameters.Add("BLATT", System.Data.Odbc.OdbcType.Char).Value = NEWROW_KABMEK.Item("BLATT")
                        cmdDEL.CommandType = CommandType.Text
                        cmdDEL.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If


            NEWROW_KABMEK.Item("BLATT_ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BLATT_ART")).Trim()

            ' A flag counts as set only when the trimmed field is exactly "True" or "T"; any other
            ' text, including an empty field, stores false.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LV_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LV_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("LV_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("LV_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VA_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VA_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("VA_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("VA_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FA_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FA_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("FA_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("FA_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GL_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GL_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("GL_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("GL_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AU_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AU_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("AU_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("AU_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GS_MENGE")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GS_MENGE")).Trim() = "T" Then
                NEWROW_KABMEK.Item("GS_MENGE") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("GS_MENGE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DRUCK_KZ")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DRUCK_KZ")).Trim() = "T" Then
                NEWROW_KABMEK.Item("DRUCK_KZ") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("DRUCK_KZ") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AKTIV_KZ")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AKTIV_KZ")).Trim() = "T" Then
                NEWROW_KABMEK.Item("AKTIV_KZ") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("AKTIV_KZ") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ERL_KZ")).Trim() = "True" _
            Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ERL_KZ")).Trim() = "T" Then
                NEWROW_KABMEK.Item("ERL_KZ") = GL.GLModule.iBSDBBool(True)
            Else
                NEWROW_KABMEK.Item("ERL_KZ") = GL.GLModule.iBSDBBool(False)
            End If

            ' The archived date is read as yyyyMMdd and rewritten as dd/MM/yyyy, for example
            ' "12345678" becomes "78/56/1234". A value shorter than eight characters makes
            ' Substring throw, which is caught, and the column keeps what NewRow gave it.
            Try
                Dim wk_Datum As String
                wk_Datum = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DATUM_ERF"))

                NEWROW_KABMEK.Item("DATUM_ERF") = wk_Datum.Substring(6, 2) & "/" _
                                                & wk_Datum.Substring(4, 2) & "/" _
                                                & wk_Datum.Substring(0, 4)
            Catch ex As Exception
            End Try

            Try
                Dim wk_Datum As String
                wk_Datum = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DATUM_AEN"))

                NEWROW_KABMEK.Item("DATUM_AEN") = wk_Datum.Substring(6, 2) & "/" _
                                                & wk_Datum.Substring(4, 2) & "/" _
                                                & wk_Datum.Substring(0, 4)
            Catch ex As Exception
            End Try

            NEWROW_KABMEK.Item("SCHUTZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "SCHUTZ")).Trim()
            ' KTR is the only field here converted with iBSInt; the rest stay strings.
            NEWROW_KABMEK.Item("KTR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "KTR"))
            ' A "|" in an archived text line stands for a line break and is turned back into CR
            ' LF, so "a|b" becomes two lines. Trim runs first, so a leading or trailing "|" still
            ' yields a line break.
            NEWROW_KABMEK.Item("TEXT_01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_01")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_02")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_03")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_04")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_05")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_06") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_06")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_07") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_07")).Trim().Replace("|", Chr(13) & Chr(10))
            NEWROW_KABMEK.Item("TEXT_08") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT_08")).Trim().Replace("|", Chr(13) & Chr(10))
            ' Adding the row marks it as Added, which is what makes the following Update issue an
            ' insert for it.
            dtKABMEK.Rows.Add(NEWROW_KABMEK)

            Try
                ' Update sends every pending row in dtKABMEK, not just this one. A failed insert
                ' is reported and the row is taken out of the table, so the next record's Update
                ' does not send it again.
                daKABMEK.Update(dtKABMEK)
            Catch ex As Exception
                NEWROW_KABMEK.RejectChanges()
                Dim Fehler As New GL.Fehlermeldung(New StackTrace(), CType(ex, Exception), False)
            End Try

        Catch ex As Exception
            ' Catches errors from reading or converting fields and from Rows.Add; the record is
            ' then reported and skipped.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), CType(ex, Exception), False)
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' Restores one KABMET record in the same way as L_REARCHIV_KABMEK, with the same guards,
    ''' project override, optional delete and per-record Update.
    ''' </summary>
    Private Sub L_REARCHIV_KABMET(ByVal _satz As String)

        ' Skips silently when KABMET is flagged missing or CB_MAS is off.
        If kabmet_fehlt = True Then Exit Sub
        If CB_MAS = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try

            Dim PR_WORK As String
            PR_WORK = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim()

            If PR_NEU = "" Then
            Else
                PR_WORK = PR_NEU
            End If

            'Projekt mit einem Muster vergleichen
            L_MUSTER(PR_WORK)

            Dim NEWROW_KABMET As DataRow
            NEWROW_KABMET = dtKABMET.NewRow

            ' As for KABMEK, the firm is always FA_NEU, and the project is the PR_NEU override
            ' when one is given.
            NEWROW_KABMET.Item("FIRMA") = FA_NEU
            NEWROW_KABMET.Item("PROJEKT") = PR_WORK
            NEWROW_KABMET.Item("BLATT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BLATT")).Trim()

            ' The delete key uses the BLATT already stored in the new row, so it matches the row
            ' about to be inserted; delete errors are ignored.
            If Projekt_überschreiben = True Then
                Using cmdDEL As New System.Data.Odbc.OdbcCommand
                    Try
                        cmdDEL.Connection = cnnPGMKAIBS
                        cmdDEL.Parameters.Clear()
                        cmdDEL.CommandText = "DELETE KABMET WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        cmdDEL.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = FA_NEU
                        cmdDEL.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PR_WORK
                        cmdDEL.Parameters.Add("BLATT", System.Data.Odbc.OdbcType.Char).Value = NEWROW_KABMET.Item("BLATT")
                        cmdDEL.CommandType = CommandType.Text
                        cmdDEL.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            ' Every KABMET field is copied as trimmed text, with no flag parsing, date conversion
            ' or "|" translation.
            NEWROW_KABMET.Item("AUFMASS_NR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AUFMASS_NR")).Trim()
            NEWROW_KABMET.Item("VERW_NR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VERW_NR")).Trim()
            NEWROW_KABMET.Item("ABRUF_NR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ABRUF_NR")).Trim()
            NEWROW_KABMET.Item("STAND") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STAND")).Trim()
            NEWROW_KABMET.Item("RAUF_ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RAUF_ART")).Trim()
            NEWROW_KABMET.Item("VERTRAG_NR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VERTRAG_NR")).Trim()
            NEWROW_KABMET.Item("AUFMASS_ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AUFMASS_ART")).Trim()
            NEWROW_KABMET.Item("ZEITRAUM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ZEITRAUM")).Trim()
            NEWROW_KABMET.Item("ORT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ORT")).Trim()
            NEWROW_KABMET.Item("KOM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOM")).Trim()
            NEWROW_KABMET.Item("BEMERK_01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEMERK_01")).Trim()
            NEWROW_KABMET.Item("BEMERK_02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEMERK_02")).Trim()
            NEWROW_KABMET.Item("BEMERK_03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEMERK_03")).Trim()
            NEWROW_KABMET.Item("NAME_FIRMA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NAME_FIRMA")).Trim()
            NEWROW_KABMET.Item("NAME_TELECOM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NAME_TELECOM")).Trim()
            NEWROW_KABMET.Item("RESSORT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RESSORT")).Trim()
            NEWROW_KABMET.Item("FIRMEN_KZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FIRMEN_KZ")).Trim()
            NEWROW_KABMET.Item("SM_AUFTRAG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "SM_AUFTRAG")).Trim()
            NEWROW_KABMET.Item("VORGANG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VORGANG")).Trim()
            ' Only after this does the row belong to dtKABMET and become pending for the Update
            ' below.
            dtKABMET.Rows.Add(NEWROW_KABMET)

            Try
                ' As with KABMEK, a failed insert is reported and taken out of dtKABMET, so it is
                ' not sent again on the next Update.
                daKABMET.Update(dtKABMET)
            Catch ex As Exception
                NEWROW_KABMET.RejectChanges()
                Dim Fehler As New GL.Fehlermeldung(New StackTrace(), CType(ex, Exception), False)
            End Try

        Catch ex As Exception
            ' Any error while reading fields or building the row is reported here, and no row for
            ' this record reaches dtKABMET.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), CType(ex, Exception), False)
        Finally

        End Try

    End Sub
#End Region


End Class
