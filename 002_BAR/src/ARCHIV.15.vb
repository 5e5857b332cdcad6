' Re-imports archived records into five tables (KABPON, KABPOT, KABPOV, KABTL, KABEKT), one method
' per table, each taking a single record string and reading its named fields through
' GL.UFModule.GetItemID. Every method follows the same path: check its guard flags, resolve the
' project code (PR_NEU overrides the record's own), call L_MUSTER with it, fill the key columns
' with FA_NEU as the firm, optionally delete the existing row with that key, fill the remaining
' columns, then add the row to the shared DataTable and write it through that table's adapter.
' They share the connection cnnPGMKAIBS, the dt/da pairs and the flags CB_POS, CB_KAL and
' Projekt_überschreiben. Failures are caught inside each method and reported through
' GL.Fehlermeldung instead of reaching the caller, so one bad record only loses that record.
Imports System.Data.Odbc

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes one record into KABPON, keyed by FIRMA, PROJEKT and OZ; does nothing when
    ''' kabpon_fehlt is set or CB_POS is False.
    ''' </summary>
    Private Sub L_REARCHIV_KABPON(ByVal _satz As String)
        If kabpon_fehlt Then Exit Sub
        If CB_POS = False Then Exit Sub

        ' Lets the form handle pending window messages before each record, so the UI keeps
        ' repainting while a long list of records is processed one call at a time.
        System.Windows.Forms.Application.DoEvents()

        Try
            ' The record's own project code, trimmed; it is used only when no replacement project
            ' is set.
            Dim DKPJ As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            ' An empty PR_NEU keeps the archived project; any other value redirects every row to
            ' it, e.g. record PROJEKT "A1" with PR_NEU "B2" is written under "B2".
            If PR_NEU = "" Then
            Else
                DKPJ = PR_NEU
            End If

            ' Called with the final project code, after the PR_NEU override has been applied.
            L_MUSTER(DKPJ)
            Dim drKABPON As DataRow
            drKABPON = dtKABPON.NewRow

            ' The firm always comes from FA_NEU, never from the record, so archived data can be
            ' loaded under a different firm.
            drKABPON("FIRMA") = FA_NEU
            drKABPON("PROJEKT") = DKPJ
            ' OZ is not trimmed, unlike the other text fields; the DELETE below reads it back from
            ' the row, so both use the same untrimmed value.
            drKABPON("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))

            ' In overwrite mode the row with the same key is deleted first so the insert that
            ' follows replaces it. Any exception from the delete is discarded and the insert is
            ' still attempted.
            If Projekt_überschreiben Then
                Using ktb As New OdbcCommand
                    Try
                        ktb.Connection = cnnPGMKAIBS
                        ktb.Parameters.Clear()
                        ' ODBC binds "?" placeholders by position, not by parameter name, so the
                        ' Add calls below must stay in the same order as the placeholders in this
                        ' text.
                        ktb.CommandText = "DELETE KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        ktb.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        ktb.Parameters.Add("PROJEKT", OdbcType.Char).Value = DKPJ
                        ktb.Parameters.Add("OZ", OdbcType.Char).Value = drKABPON("OZ")
                        ktb.CommandType = CommandType.Text
                        ktb.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            drKABPON("P01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P01")).Trim
            drKABPON("P02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P02")).Trim
            ' A "|" in the archived text marks a line break and is turned back into CR+LF, e.g.
            ' "Line1|Line2" becomes two lines.
            drKABPON("NOTIZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NOTIZ")).Trim.Replace("|", vbCrLf)

            dtKABPON.Rows.Add(drKABPON)

            Try
                ' Update sends only rows in the Added state. After a successful update they become
                ' Unchanged, so the table can keep collecting rows across records without
                ' resending them. A row whose update failed is reported and taken out of the
                ' table, so it is not sent again on the next Update.
                daKABPON.Update(dtKABPON)
            Catch ex As Exception
                dtKABPON.Rows.Remove(drKABPON)
                Dim st As New StackTrace
                ' The message object is only constructed; the instance is not kept or used
                ' afterwards.
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            ' Reached when reading a field or building the row fails before Rows.Add; the detached
            ' row is dropped, so the table is left as it was and the record is skipped.
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Writes one record into KABPOT, keyed by FIRMA, PROJEKT and OZ; skipped when kabpot_fehlt is
    ''' set or CB_POS is False.
    ''' </summary>
    Private Sub L_REARCHIV_KABPOT(ByVal _satz As String)
        If kabpot_fehlt Then Exit Sub
        If CB_POS = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim DKPJ As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
            Else
                ' Same override rule as in the other methods: a non-empty PR_NEU replaces the
                ' record's project.
                DKPJ = PR_NEU
            End If

            L_MUSTER(DKPJ)
            Dim drKABPOT As DataRow
            drKABPOT = dtKABPOT.NewRow

            drKABPOT("FIRMA") = FA_NEU
            drKABPOT("PROJEKT") = DKPJ
            drKABPOT("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))

            If Projekt_überschreiben Then
                Using ktb As New OdbcCommand
                    Try
                        ktb.Connection = cnnPGMKAIBS
                        ktb.Parameters.Clear()
                        ktb.CommandText = "DELETE KABPOT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        ktb.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        ktb.Parameters.Add("PROJEKT", OdbcType.Char).Value = DKPJ
                        ktb.Parameters.Add("OZ", OdbcType.Char).Value = drKABPOT("OZ")
                        ktb.CommandType = CommandType.Text
                        ktb.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            ' IDENT is read through iBSInt, so it is stored as an integer rather than text.
            drKABPOT("IDENT") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "IDENT"))
            drKABPOT("KNR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KNR")).Trim
            ' TEXT gets the same "|" to CR+LF conversion as the other long text fields.
            drKABPOT("TEXT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT")).Trim.Replace("|", vbCrLf)
            drKABPOT("P01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P01")).Trim
            drKABPOT("P02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P02")).Trim

            dtKABPOT.Rows.Add(drKABPOT)

            Try
                ' Same Added-row behaviour as the KABPON update: only this new row is sent, and on
                ' failure it is removed so later updates do not retry it.
                daKABPOT.Update(dtKABPOT)
            Catch ex As Exception
                dtKABPOT.Rows.Remove(drKABPOT)
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Writes one record into KABPOV, keyed by FIRMA, PROJEKT, OZ and NUMMER; skipped when
    ''' kabpov_fehlt is set or CB_POS is False.
    ''' </summary>
    Private Sub L_REARCHIV_KABPOV(ByVal _satz As String)
        If kabpov_fehlt Then Exit Sub
        If CB_POS = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim DKPJ As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
            Else
                DKPJ = PR_NEU
            End If

            L_MUSTER(DKPJ)
            Dim drKABPOV As DataRow
            drKABPOV = dtKABPOV.NewRow

            drKABPOV("FIRMA") = FA_NEU
            drKABPOV("PROJEKT") = DKPJ
            drKABPOV("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))
            ' NUMMER must be set before the overwrite block, because the DELETE takes its fourth
            ' parameter from this column.
            drKABPOV("NUMMER") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NUMMER")).Trim

            If Projekt_überschreiben Then
                Using ktb As New OdbcCommand
                    Try
                        ktb.Connection = cnnPGMKAIBS
                        ktb.Parameters.Clear()
                        ktb.CommandText = "DELETE KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                        ktb.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        ktb.Parameters.Add("PROJEKT", OdbcType.Char).Value = DKPJ
                        ktb.Parameters.Add("OZ", OdbcType.Char).Value = drKABPOV("OZ")
                        ' Fourth positional parameter, matching the "NUMMER = ?" placeholder.
                        ktb.Parameters.Add("NUMMER", OdbcType.Char).Value = drKABPOV("NUMMER")
                        ktb.CommandType = CommandType.Text
                        ktb.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            Try
                ' The decimal point is swapped for a comma and the text is assigned without
                ' trimming, e.g. "12.5" becomes "12,5". If reading or assigning the value throws,
                ' WERT falls back to "0" and the record is still written.
                drKABPOV("WERT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "WERT")).Replace(".", ",")
            Catch ex As Exception
                drKABPOV("WERT") = "0"
            End Try


            ' BEZ, FORMEL and KOM are multi-line texts, so each gets the "|" to CR+LF conversion;
            ' P1 and P2 below are only trimmed.
            drKABPOV("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim.Replace("|", vbCrLf)
            drKABPOV("FORMEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FORMEL")).Trim.Replace("|", vbCrLf)
            drKABPOV("KOM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOM")).Trim.Replace("|", vbCrLf)
            drKABPOV("P1") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P1")).Trim
            drKABPOV("P2") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "P2")).Trim


            dtKABPOV.Rows.Add(drKABPOV)

            Try
                ' Writes only the newly added row; a failed row is removed and reported.
                daKABPOV.Update(dtKABPOV)
            Catch ex As Exception
                dtKABPOV.Rows.Remove(drKABPOV)
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Writes one calculation row into KABTL, keyed by FIRMA, PROJEKT, OZ and NR; guarded only by
    ''' CB_KAL, with no table-missing flag as in the position methods.
    ''' </summary>
    Private Sub L_REARCHIV_KABTL(ByVal _satz As String)
        If CB_KAL = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim DKPJ As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim
            If PR_NEU = "" Then
            Else
                DKPJ = PR_NEU
            End If

            L_MUSTER(DKPJ)
            Dim drKABTL As DataRow
            drKABTL = dtKABTL.NewRow

            drKABTL("FIRMA") = FA_NEU
            drKABTL("PROJEKT") = DKPJ
            drKABTL("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))
            ' NR is an integer part of the key, read through iBSInt.
            drKABTL("NR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "NR"))

            If Projekt_überschreiben Then
                Using ktb As New OdbcCommand
                    Try
                        ktb.Connection = cnnPGMKAIBS
                        ktb.Parameters.Clear()
                        ktb.CommandText = "DELETE KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"

                        ktb.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        ktb.Parameters.Add("PROJEKT", OdbcType.Char).Value = DKPJ
                        ktb.Parameters.Add("OZ", OdbcType.Char).Value = drKABTL("OZ")
                        ' The NR parameter is read again from the record rather than from the row;
                        ' both come from the same iBSInt call, so they hold the same value.
                        ktb.Parameters.Add("NR", OdbcType.Int).Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "NR"))
                        ktb.CommandType = CommandType.Text
                        ktb.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            drKABTL("ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ART")).Trim
            drKABTL("STAMM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STAMM")).Trim
            drKABTL("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim
            drKABTL("ME") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ME")).Trim

            drKABTL("VAR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VAR")).Trim
            ' BA is stored as an integer; the neighbouring fields are trimmed text.
            drKABTL("BA") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "BA"))
            drKABTL("BAS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BAS")).Trim
            drKABTL("AV") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "AV")).Trim
            drKABTL("RAF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RAF")).Trim
            Try


                ' FAK, LEI, KOS and STD each use the same pattern: the decimal point becomes a
                ' comma, and if that fails the column gets "1" rather than 0, so a bad factor
                ' leaves a neutral multiplier.
                drKABTL("FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABTL("FAK") = "1"
            End Try
            drKABTL("RAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RAL")).Trim
            Try


                drKABTL("LEI") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LEI")).Replace(".", ",")
            Catch ex As Exception
                drKABTL("LEI") = "1"
            End Try
            Try

                drKABTL("KOS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS")).Replace(".", ",")
            Catch ex As Exception
                drKABTL("KOS") = "1"
            End Try
            Try

                drKABTL("STD") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD")).Replace(".", ",")
            Catch ex As Exception
                drKABTL("STD") = "1"
            End Try
            ' The twenty FOR_ fields are only trimmed; unlike LANG they keep any "|" characters
            ' unchanged.
            drKABTL("FOR_01") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_01")).Trim
            drKABTL("FOR_02") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_02")).Trim
            drKABTL("FOR_03") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_03")).Trim
            drKABTL("FOR_04") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_04")).Trim
            drKABTL("FOR_05") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_05")).Trim
            drKABTL("FOR_06") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_06")).Trim
            drKABTL("FOR_07") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_07")).Trim
            drKABTL("FOR_08") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_08")).Trim
            drKABTL("FOR_09") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_09")).Trim
            drKABTL("FOR_10") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_10")).Trim
            drKABTL("FOR_11") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_11")).Trim
            drKABTL("FOR_12") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_12")).Trim
            drKABTL("FOR_13") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_13")).Trim
            drKABTL("FOR_14") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_14")).Trim
            drKABTL("FOR_15") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_15")).Trim
            drKABTL("FOR_16") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_16")).Trim
            drKABTL("FOR_17") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_17")).Trim
            drKABTL("FOR_18") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_18")).Trim
            drKABTL("FOR_19") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_19")).Trim
            drKABTL("FOR_20") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FOR_20")).Trim
            ' LANG is the long text, so "|" is turned back into line breaks.
            drKABTL("LANG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LANG")).Trim.Replace("|", vbCrLf)


            dtKABTL.Rows.Add(drKABTL)

            Try
                ' Sends only this Added row; on failure the row is removed from dtKABTL and the
                ' error is reported.
                daKABTL.Update(dtKABTL)
            Catch ex As Exception
                dtKABTL.Rows.Remove(drKABTL)
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Writes one row into KABEKT, keyed by FIRMA, PROJEKT, OZ, TL and NR; like KABTL it is guarded
    ''' only by CB_KAL.
    ''' </summary>
    Private Sub L_REARCHIV_KABEKT(ByVal _satz As String)
        If CB_KAL = False Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Try
            Dim DKPJ As String = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim

            If PR_NEU = "" Then
            Else
                DKPJ = PR_NEU
            End If

            L_MUSTER(DKPJ)
            Dim drKABEKT As DataRow
            drKABEKT = dtKABEKT.NewRow

            drKABEKT("FIRMA") = FA_NEU
            drKABEKT("PROJEKT") = DKPJ
            drKABEKT("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))
            ' TL and NR are both integer key parts; the DELETE reads them again from the record
            ' with the same iBSInt calls.
            drKABEKT("TL") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "TL"))
            drKABEKT("NR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "NR"))

            If Projekt_überschreiben Then
                Using ktb As New OdbcCommand
                    Try
                        ktb.Connection = cnnPGMKAIBS
                        ktb.Parameters.Clear()
                        ktb.CommandText = "DELETE KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"

                        ktb.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        ktb.Parameters.Add("PROJEKT", OdbcType.Char).Value = DKPJ
                        ktb.Parameters.Add("OZ", OdbcType.Char).Value = drKABEKT("OZ")
                        ktb.Parameters.Add("TL", OdbcType.Int).Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "TL"))
                        ktb.Parameters.Add("NR", OdbcType.Int).Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "NR"))
                        ktb.CommandType = CommandType.Text
                        ktb.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            drKABEKT("KA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KA")).Trim
            Try
                ' On failure KOS and STD fall back to the number 0, whereas FAK, LEI and KOF below
                ' fall back to 1; the fallbacks here are numbers, not the strings used in KABTL.
                drKABEKT("KOS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOS")).Replace(".", ",")
            Catch ex As Exception
                drKABEKT("KOS") = 0
            End Try

            Try

                drKABEKT("STD") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD")).Replace(".", ",")
            Catch ex As Exception
                drKABEKT("STD") = 0
            End Try
            drKABEKT("ART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ART")).Trim
            drKABEKT("STAMM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STAMM")).Trim
            drKABEKT("KATALOG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KATALOG")).Trim
            drKABEKT("VAR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VAR")).Trim
            drKABEKT("BA") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "BA"))


            ' BEZ and BEZ_LI are multi-line texts and get the "|" to CR+LF conversion.
            drKABEKT("BEZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ")).Trim.Replace("|", vbCrLf)
            drKABEKT("BEZ_LI") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "BEZ_LI")).Trim.Replace("|", vbCrLf)
            ' LINR is stored as an integer through iBSInt.
            drKABEKT("LINR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "LINR"))
            drKABEKT("ME") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ME")).Trim
            drKABEKT("RAF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RAF")).Trim

            Try
                drKABEKT("FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABEKT("FAK") = 1
            End Try
            drKABEKT("RAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "RAL")).Trim

            Try

                drKABEKT("LEI") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LEI")).Replace(".", ",")
            Catch ex As Exception
                drKABEKT("LEI") = 1
            End Try
            Try

                drKABEKT("KOF") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KOF")).Replace(".", ",")
            Catch ex As Exception
                drKABEKT("KOF") = 1
            End Try
            drKABEKT("GRUPPE") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "GRUPPE"))
            ' FORMEL is only trimmed here, so a "|" in it is kept as is, unlike FORMEL in KABPOV.
            drKABEKT("FORMEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FORMEL")).Trim

            dtKABEKT.Rows.Add(drKABEKT)

            Try
                ' The same single-row update as in the other methods; a failed row is taken out of
                ' dtKABEKT before the error is reported.
                daKABEKT.Update(dtKABEKT)
            Catch ex As Exception
                dtKABEKT.Rows.Remove(drKABEKT)
                Dim st As New StackTrace
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub
End Class
