' Restores one cable and route project (a KABPRO row) from an archive record string into the
' database under the target company FA_NEU, reading every field of _satz through GetItemID. The
' project number is taken from the record or from PR_NEU, then passed through L_MUSTER, and any
' change is logged to dtPROTO and counted in AnzahlHinweise. If the number already exists, ASK
' lets the user overwrite or skip it. Overwriting first deletes the dependent data through
' KAS111_LOEPRO and then the old KABPRO row. A new row is then filled and written with
' daKABPRO.Update, and Projekt_aktuell, Projekt_überschreiben and DollarStatus are left set for
' the rest of the form.
Imports System.Data.Odbc
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Takes one archive record in the key/value form that GetItemID reads. It does nothing unless
    ''' project restoring is switched on through CB_PRO, and it reports errors instead of raising
    ''' them.
    ''' </summary>
    Private Sub L_REARCHIV_KABPRO(ByVal _satz As String)

        If Not CB_PRO Then Exit Sub

        '---------> Kabel- u. Trassenprojekt
        Dim TMP_KABPROJEKT As String = iBSStr(GetItemID(_satz, "NUMMER")).Trim
        'soll nur von Kabel verwendet werden
        '...es sei denn, PR_NEU = ""
        If PR_NEU = "" Then
        Else
            TMP_KABPROJEKT = PR_NEU 'das Projekt einfügen
        End If

        ' Keeps the number as it was before L_MUSTER. The check below compares against this copy
        ' to see whether L_MUSTER changed it.
        Dim tmp_Projekt = TMP_KABPROJEKT

        ' L_MUSTER receives the number and may change it. Everything after this line, including
        ' the lookup, the delete and the new row, uses the resulting number, not the archived one.
        L_MUSTER(TMP_KABPROJEKT)

        ' A changed number is recorded as an old --> new line in the protocol table and counted as
        ' a notice. An unchanged number adds nothing to the protocol.
        If TMP_KABPROJEKT <> tmp_Projekt Then

            ' leerzeichen, falls text enthält
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = " ***Projektnummer: " + tmp_Projekt + " --> Projektnummer: " + TMP_KABPROJEKT
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise += 1

        End If

        ' Set before the lookup and the user question, so Projekt_aktuell holds this number even
        ' when the project is skipped later or the insert fails.
        Projekt_aktuell = TMP_KABPROJEKT

        ' The same command object serves as the adapter's SelectCommand. It is disposed in the
        ' outer Finally, which also runs when the Skip branch leaves through Exit Sub.
        Dim cmd = New OdbcCommand

        Dim dr As DataRow

        Try

            With cmd
                .Parameters.Clear()

                .Connection = cnnPGMKAIBS

                ' Looks for a project with the same company and number in the target data. ORDER
                ' BY has no effect on a match by both key columns.
                .CommandText = "SELECT * FROM KABPRO WHERE" _
                        & " FIRMA = ? AND NUMMER = ?" _
                        & " ORDER BY NUMMER"

                ' The parameters are positional ODBC placeholders, so they must be added in the
                ' same order as the question marks: first the company, then the number.
                .Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                .Parameters.Add("NUMMER", OdbcType.Char).Value = TMP_KABPROJEKT

                .CommandType = CommandType.Text
            End With

            ' Filling a fresh DataTable gives dtKABPRO the KABPRO columns even when no row
            ' matches. The NewRow call below depends on this schema, and daKABPRO later uses the
            ' same table for Update.
            daKABPRO.SelectCommand = cmd

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' A matching row means the project already exists. Without a match, the code goes
            ' straight to building the new row without asking.
            If dtKABPRO.Rows.Count > 0 Then
                ' ASKText is cleared and rebuilt with every text key T0 to T5 and button key B0 to
                ' B5. This keeps entries from an earlier question from showing up in this dialog.
                ASKText = ""

                PutItemID(ASKText, "T0", "Das Projekt '" + TMP_KABPROJEKT + "' ist bereits vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "Projekt überschreiben")
                PutItemID(ASKText, "B1", "Projekt überspringen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "?")

                ' Reset before ASK so that only the user's answer in this call decides. After ASK,
                ' the value 1 is handled as the first button (overwrite) and 2 as the second
                ' (skip).
                DollarStatus = 0

                ASK()

                ' Only this branch sets the shared overwrite flag. Nothing in this method clears
                ' it again, so the delete below runs whenever the field is True at that point.
                If DollarStatus = 1 Then
                    '---> Projekt wiederherstellen
                    Projekt_überschreiben = True
                End If

                ' Skipping leaves before any delete or insert. The Finally block still disposes
                ' the command.
                If DollarStatus = 2 Then
                    '---> Projekt überspringen
                    Exit Sub
                End If

            End If

            ' Holds the raw archive date for each of the date fields in turn.
            Dim tmp_DATUM As String

            ' The new row is built from the filled table's schema. Its key columns come from the
            ' target company and the final project number, not from the company stored in the
            ' archive record.
            dr = dtKABPRO.NewRow

            dr("FIRMA") = FA_NEU ' die aktuelle / neue Firmen - Nummer
            dr("NUMMER") = TMP_KABPROJEKT

            ' On overwrite, the dependent project data is removed first through KAS111_LOEPRO, and
            ' then the KABPRO row itself. The old row is removed in the database so the insert
            ' below does not meet an existing key.
            If Projekt_überschreiben Then

                ' Löschen KABPRO (REBPOS)
                KAS111.KAS111_LOEPRO(PR_FIRMA, TMP_KABPROJEKT)

                ' A separate command is used so that the adapter's SelectCommand stays unchanged.
                ' This command is disposed in its own Finally.
                Dim cmdDel = New OdbcCommand

                Try
                    With cmdDel
                        .Connection = cnnPGMKAIBS

                        .Parameters.Clear()

                        ' The positional parameters again follow the placeholder order, company
                        ' then number.
                        .CommandText = "DELETE KABPRO WHERE" _
                         & " FIRMA = ? AND NUMMER = ?"

                        .Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = TMP_KABPROJEKT

                        .CommandType = CommandType.Text

                        ' A failed delete is swallowed by the empty Catch below. Processing then
                        ' continues to the insert as if the delete had succeeded.
                        .ExecuteNonQuery()
                    End With
                Catch exDel As Exception
                Finally
                    cmdDel.Dispose()
                End Try

            End If

            ' Every field copy sits in one Try with an empty Catch. An unguarded failure stops the
            ' copying at that field, but the row is still added and written below with the columns
            ' filled so far.
            Try

                '---> Kabel- u. Trassenprojekt
                dr("STATUS") = iBSStr(GetItemID(_satz, "STATUS")).Trim
                ' Text fields are trimmed. Numeric fields go through iBSInt without trimming.
                dr("KUERZEL") = iBSStr(GetItemID(_satz, "KUERZEL")).Trim
                dr("KUBEZ1") = iBSStr(GetItemID(_satz, "KUBEZ1")).Trim
                dr("KUBEZ2") = iBSStr(GetItemID(_satz, "KUBEZ2")).Trim
                dr("KUBEZ3") = iBSStr(GetItemID(_satz, "KUBEZ3")).Trim

                dr("BAUHERR1") = iBSInt(GetItemID(_satz, "BAUHERR1"))
                dr("BAUHERR2") = iBSInt(GetItemID(_satz, "BAUHERR2"))
                dr("BIETER") = iBSInt(GetItemID(_satz, "BIETER"))
                dr("BAUHERR") = iBSStr(GetItemID(_satz, "BAUHERR")).Trim
                dr("KALKULATOR") = iBSStr(GetItemID(_satz, "KALKULATOR")).Trim
                Try
                    ' Archive dates have the form YYYYMMDD and are written as DD/MM/YYYY, by
                    ' taking the day from position 6, the month from position 4 and the year from
                    ' position 0. A value shorter than eight characters makes Substring throw, and
                    ' the inner Catch leaves the column unset.
                    tmp_DATUM = iBSStr(GetItemID(_satz, "SUBMISSION"))
                    dr("SUBMISSION") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try
                dr("OZ_MASKE") = iBSStr(GetItemID(_satz, "OZ_MASKE")).Trim
                dr("OZ_SCHRITT") = iBSInt(GetItemID(_satz, "OZ_SCHRITT"))

                ' Each flag column is True only when the trimmed archive value is exactly "True"
                ' or "T". Any other value, including an empty string or "False", writes False. The
                ' same pattern repeats for every flag below.
                If iBSStr(GetItemID(_satz, "OZ_AUTOMATIK")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "OZ_AUTOMATIK")).Trim = "T" Then
                    dr("OZ_AUTOMATIK") = iBSDBBool(True)
                Else
                    dr("OZ_AUTOMATIK") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "EPAUF_STD")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "EPAUF_STD")).Trim = "T" Then
                    dr("EPAUF_STD") = iBSDBBool(True)
                Else
                    dr("EPAUF_STD") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI01")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI01")).Trim = "T" Then
                    dr("NL_ZWI01") = iBSDBBool(True)
                Else
                    dr("NL_ZWI01") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE01")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE01")).Trim = "T" Then
                    dr("NL_FRE01") = iBSDBBool(True)
                Else
                    dr("NL_FRE01") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN01")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN01")).Trim = "T" Then
                    dr("NL_FAN01") = iBSDBBool(True)
                Else
                    dr("NL_FAN01") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI02")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI02")).Trim = "T" Then
                    dr("NL_ZWI02") = iBSDBBool(True)
                Else
                    dr("NL_ZWI02") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE02")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE02")).Trim = "T" Then
                    dr("NL_FRE02") = iBSDBBool(True)
                Else
                    dr("NL_FRE02") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN02")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN02")).Trim = "T" Then
                    dr("NL_FAN02") = iBSDBBool(True)
                Else
                    dr("NL_FAN02") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI03")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI03")).Trim = "T" Then
                    dr("NL_ZWI03") = iBSDBBool(True)
                Else
                    dr("NL_ZWI03") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE03")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE03")).Trim = "T" Then
                    dr("NL_FRE03") = iBSDBBool(True)
                Else
                    dr("NL_FRE03") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN03")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN03")).Trim = "T" Then
                    dr("NL_FAN03") = iBSDBBool(True)
                Else
                    dr("NL_FAN03") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI04")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI04")).Trim = "T" Then
                    dr("NL_ZWI04") = iBSDBBool(True)
                Else
                    dr("NL_ZWI04") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE04")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE04")).Trim = "T" Then
                    dr("NL_FRE04") = iBSDBBool(True)
                Else
                    dr("NL_FRE04") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN04")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN04")).Trim = "T" Then
                    dr("NL_FAN04") = iBSDBBool(True)
                Else
                    dr("NL_FAN04") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI05")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI05")).Trim = "T" Then
                    dr("NL_ZWI05") = iBSDBBool(True)
                Else
                    dr("NL_ZWI05") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE05")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE05")).Trim = "T" Then
                    dr("NL_FRE05") = iBSDBBool(True)
                Else
                    dr("NL_FRE05") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN05")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN05")).Trim = "T" Then
                    dr("NL_FAN05") = iBSDBBool(True)
                Else
                    dr("NL_FAN05") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI06")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI06")).Trim = "T" Then
                    dr("NL_ZWI06") = iBSDBBool(True)
                Else
                    dr("NL_ZWI06") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE06")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE06")).Trim = "T" Then
                    dr("NL_FRE06") = iBSDBBool(True)
                Else
                    dr("NL_FRE06") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN06")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN06")).Trim = "T" Then
                    dr("NL_FAN06") = iBSDBBool(True)
                Else
                    dr("NL_FAN06") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI07")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI07")).Trim = "T" Then
                    dr("NL_ZWI07") = iBSDBBool(True)
                Else
                    dr("NL_ZWI07") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE07")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE07")).Trim = "T" Then
                    dr("NL_FRE07") = iBSDBBool(True)
                Else
                    dr("NL_FRE07") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN07")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN07")).Trim = "T" Then
                    dr("NL_FAN07") = iBSDBBool(True)
                Else
                    dr("NL_FAN07") = iBSDBBool(False)
                End If


                ' The NL_ZWI, NL_FRE and NL_FAN flags exist for the indexes 01 to 10. Each index
                ' needs all three blocks.
                If iBSStr(GetItemID(_satz, "NL_ZWI08")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI08")).Trim = "T" Then
                    dr("NL_ZWI08") = iBSDBBool(True)
                Else
                    dr("NL_ZWI08") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE08")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE08")).Trim = "T" Then
                    dr("NL_FRE08") = iBSDBBool(True)
                Else
                    dr("NL_FRE08") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN08")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN08")).Trim = "T" Then
                    dr("NL_FAN08") = iBSDBBool(True)
                Else
                    dr("NL_FAN08") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI09")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI09")).Trim = "T" Then
                    dr("NL_ZWI09") = iBSDBBool(True)
                Else
                    dr("NL_ZWI09") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE09")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE09")).Trim = "T" Then
                    dr("NL_FRE09") = iBSDBBool(True)
                Else
                    dr("NL_FRE09") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN09")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN09")).Trim = "T" Then
                    dr("NL_FAN09") = iBSDBBool(True)
                Else
                    dr("NL_FAN09") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_ZWI10")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_ZWI10")).Trim = "T" Then
                    dr("NL_ZWI10") = iBSDBBool(True)
                Else
                    dr("NL_ZWI10") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FRE10")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FRE10")).Trim = "T" Then
                    dr("NL_FRE10") = iBSDBBool(True)
                Else
                    dr("NL_FRE10") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NL_FAN10")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NL_FAN10")).Trim = "T" Then
                    dr("NL_FAN10") = iBSDBBool(True)
                Else
                    dr("NL_FAN10") = iBSDBBool(False)
                End If

                ' These flags use the same True/T test as the NL flags above.
                If iBSStr(GetItemID(_satz, "DRZUS")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "DRZUS")).Trim = "T" Then
                    dr("DRZUS") = iBSDBBool(True)
                Else
                    dr("DRZUS") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "NULMEN")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "NULMEN")).Trim = "T" Then
                    dr("NULMEN") = iBSDBBool(True)
                Else
                    dr("NULMEN") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "AUTOBLATT")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "AUTOBLATT")).Trim = "T" Then
                    dr("AUTOBLATT") = iBSDBBool(True)
                Else
                    dr("AUTOBLATT") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "LANGRECH")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "LANGRECH")).Trim = "T" Then
                    dr("LANGRECH") = iBSDBBool(True)
                Else
                    dr("LANGRECH") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KOANZTL")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KOANZTL")).Trim = "T" Then
                    dr("KOANZTL") = iBSDBBool(True)
                Else
                    dr("KOANZTL") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "MITSTLB")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "MITSTLB")).Trim = "T" Then
                    dr("MITSTLB") = iBSDBBool(True)
                Else
                    dr("MITSTLB") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "FIX_FONT")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "FIX_FONT")).Trim = "T" Then
                    dr("FIX_FONT") = iBSDBBool(True)
                Else
                    dr("FIX_FONT") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "REB_GERECHT")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "REB_GERECHT")).Trim = "T" Then
                    dr("REB_GERECHT") = iBSDBBool(True)
                Else
                    dr("REB_GERECHT") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "OPTION_09")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "OPTION_09")).Trim = "T" Then
                    dr("OPTION_09") = iBSDBBool(True)
                Else
                    dr("OPTION_09") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "OPTION_10")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "OPTION_10")).Trim = "T" Then
                    dr("OPTION_10") = iBSDBBool(True)
                Else
                    dr("OPTION_10") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "ME_RUND")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "ME_RUND")).Trim = "T" Then
                    dr("ME_RUND") = iBSDBBool(True)
                Else
                    dr("ME_RUND") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_LV_ARGE")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_LV_ARGE")).Trim = "T" Then
                    dr("KZ_LV_ARGE") = iBSDBBool(True)
                Else
                    dr("KZ_LV_ARGE") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_MENGE_ST5")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_MENGE_ST5")).Trim = "T" Then
                    dr("KZ_MENGE_ST5") = iBSDBBool(True)
                Else
                    dr("KZ_MENGE_ST5") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_VERBESS")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_VERBESS")).Trim = "T" Then
                    dr("KZ_VERBESS") = iBSDBBool(True)
                Else
                    dr("KZ_VERBESS") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_EP_RAB")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_EP_RAB")).Trim = "T" Then
                    dr("KZ_EP_RAB") = iBSDBBool(True)
                Else
                    dr("KZ_EP_RAB") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_MUTTER_LV")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_MUTTER_LV")).Trim = "T" Then
                    dr("KZ_MUTTER_LV") = iBSDBBool(True)
                Else
                    dr("KZ_MUTTER_LV") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_LGK")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_LGK")).Trim = "T" Then
                    dr("KZ_LGK") = iBSDBBool(True)
                Else
                    dr("KZ_LGK") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_SOLL")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_SOLL")).Trim = "T" Then
                    dr("KZ_SOLL") = iBSDBBool(True)
                Else
                    dr("KZ_SOLL") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_SOLL_BEBU")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_SOLL_BEBU")).Trim = "T" Then
                    dr("KZ_SOLL_BEBU") = iBSDBBool(True)
                Else
                    dr("KZ_SOLL_BEBU") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_AN_UEBER")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_AN_UEBER")).Trim = "T" Then
                    dr("KZ_AN_UEBER") = iBSDBBool(True)
                Else
                    dr("KZ_AN_UEBER") = iBSDBBool(False)
                End If

                If iBSStr(GetItemID(_satz, "KZ_AUF_ABG")).Trim = "True" Or
                iBSStr(GetItemID(_satz, "KZ_AUF_ABG")).Trim = "T" Then
                    dr("KZ_AUF_ABG") = iBSDBBool(True)
                Else
                    dr("KZ_AUF_ABG") = iBSDBBool(False)
                End If

                ' The OZ_S1 to OZ_S5 name and position pairs, together with the PO and IX position
                ' counts, are copied unchanged from the record.
                dr("OZ_GEWERK") = iBSInt(GetItemID(_satz, "OZ_GEWERK"))
                dr("OZ_S5_NAME") = iBSStr(GetItemID(_satz, "OZ_S5_NAME")).Trim
                dr("OZ_S5_STELLEN") = iBSInt(GetItemID(_satz, "OZ_S5_STELLEN"))
                dr("OZ_S4_NAME") = iBSStr(GetItemID(_satz, "OZ_S4_NAME")).Trim
                dr("OZ_S4_STELLEN") = iBSInt(GetItemID(_satz, "OZ_S4_STELLEN"))
                dr("OZ_S3_NAME") = iBSStr(GetItemID(_satz, "OZ_S3_NAME")).Trim
                dr("OZ_S3_STELLEN") = iBSInt(GetItemID(_satz, "OZ_S3_STELLEN"))
                dr("OZ_S2_NAME") = iBSStr(GetItemID(_satz, "OZ_S2_NAME")).Trim
                dr("OZ_S2_STELLEN") = iBSInt(GetItemID(_satz, "OZ_S2_STELLEN"))
                dr("OZ_S1_NAME") = iBSStr(GetItemID(_satz, "OZ_S1_NAME")).Trim
                dr("OZ_S1_STELLEN") = iBSInt(GetItemID(_satz, "OZ_S1_STELLEN"))
                dr("OZ_PO_STELLEN") = iBSInt(GetItemID(_satz, "OZ_PO_STELLEN"))
                dr("OZ_IX_STELLEN") = iBSInt(GetItemID(_satz, "OZ_IX_STELLEN"))
                dr("USTNR") = iBSInt(GetItemID(_satz, "USTNR"))
                dr("REFERENZ") = iBSStr(GetItemID(_satz, "REFERENZ")).Trim
                dr("UMLAGE") = iBSStr(GetItemID(_satz, "UMLAGE")).Trim
                dr("GLEITLOHN") = iBSStr(GetItemID(_satz, "GLEITLOHN")).Trim
                dr("EPAUF_KA1") = iBSStr(GetItemID(_satz, "EPAUF_KA1")).Trim
                dr("EPAUF_KA2") = iBSStr(GetItemID(_satz, "EPAUF_KA2")).Trim
                dr("EPAUF_KA3") = iBSStr(GetItemID(_satz, "EPAUF_KA3")).Trim
                dr("EPAUF_KA4") = iBSStr(GetItemID(_satz, "EPAUF_KA4")).Trim
                dr("EPAUF_KA5") = iBSStr(GetItemID(_satz, "EPAUF_KA5")).Trim
                dr("EPAUF_KA6") = iBSStr(GetItemID(_satz, "EPAUF_KA6")).Trim
                dr("KD_TEXT") = iBSStr(GetItemID(_satz, "KD_TEXT")).Trim
                dr("VERTRAG_NR") = iBSStr(GetItemID(_satz, "VERTRAG_NR")).Trim
                dr("AUFTRAG_NR") = iBSStr(GetItemID(_satz, "AUFTRAG_NR")).Trim
                dr("ANGEBOT_NR") = iBSStr(GetItemID(_satz, "ANGEBOT_NR")).Trim
                dr("BAUFUEHRER") = iBSStr(GetItemID(_satz, "BAUFUEHRER")).Trim
                dr("L_BLATT") = iBSStr(GetItemID(_satz, "L_BLATT")).Trim
                dr("ADRESSEN") = iBSStr(GetItemID(_satz, "ADRESSEN")).Trim

                Try
                    ' AUFTRAGVOM, BAUBEGINN and BAUENDE use the same YYYYMMDD to DD/MM/YYYY
                    ' conversion. A short or missing value leaves only that column unset.
                    tmp_DATUM = iBSStr(GetItemID(_satz, "AUFTRAGVOM"))
                    dr("AUFTRAGVOM") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try

                Try
                    tmp_DATUM = iBSStr(GetItemID(_satz, "BAUBEGINN"))
                    dr("BAUBEGINN") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try

                Try
                    tmp_DATUM = iBSStr(GetItemID(_satz, "BAUENDE"))
                    dr("BAUENDE") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try

                ' Each NL_BEZ text is trimmed. Its NL_PRO value is copied without trimming.
                dr("NL_BEZ01") = iBSStr(GetItemID(_satz, "NL_BEZ01")).Trim

                Try
                    ' Replacing the dot with a comma turns an archived value like 12.5 into 12,5
                    ' before it is assigned to the column. If the assignment throws, this column
                    ' gets "0" and the copying continues.
                    dr("NL_PRO01") = iBSStr(GetItemID(_satz, "NL_PRO01")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO01") = "0"
                End Try

                dr("NL_BEZ02") = iBSStr(GetItemID(_satz, "NL_BEZ02")).Trim

                Try
                    dr("NL_PRO02") = iBSStr(GetItemID(_satz, "NL_PRO02")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO02") = "0"
                End Try

                dr("NL_BEZ03") = iBSStr(GetItemID(_satz, "NL_BEZ03")).Trim

                Try
                    dr("NL_PRO03") = iBSStr(GetItemID(_satz, "NL_PRO03")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO03") = "0"
                End Try

                dr("NL_BEZ04") = iBSStr(GetItemID(_satz, "NL_BEZ04")).Trim

                Try
                    dr("NL_PRO04") = iBSStr(GetItemID(_satz, "NL_PRO04")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO04") = "0"
                End Try

                dr("NL_BEZ05") = iBSStr(GetItemID(_satz, "NL_BEZ05")).Trim

                Try
                    dr("NL_PRO05") = iBSStr(GetItemID(_satz, "NL_PRO05")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO05") = "0"
                End Try

                dr("NL_BEZ06") = iBSStr(GetItemID(_satz, "NL_BEZ06")).Trim

                Try
                    dr("NL_PRO06") = iBSStr(GetItemID(_satz, "NL_PRO06")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO06") = "0"
                End Try

                dr("NL_BEZ07") = iBSStr(GetItemID(_satz, "NL_BEZ07")).Trim

                Try
                    dr("NL_PRO07") = iBSStr(GetItemID(_satz, "NL_PRO07")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO07") = "0"
                End Try

                dr("NL_BEZ08") = iBSStr(GetItemID(_satz, "NL_BEZ08")).Trim

                Try
                    dr("NL_PRO08") = iBSStr(GetItemID(_satz, "NL_PRO08")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO08") = "0"
                End Try

                dr("NL_BEZ09") = iBSStr(GetItemID(_satz, "NL_BEZ09")).Trim

                Try
                    dr("NL_PRO09") = iBSStr(GetItemID(_satz, "NL_PRO09")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO09") = "0"
                End Try

                dr("NL_BEZ10") = iBSStr(GetItemID(_satz, "NL_BEZ10")).Trim

                Try
                    dr("NL_PRO10") = iBSStr(GetItemID(_satz, "NL_PRO10")).Replace(".", ",")
                Catch ex As Exception
                    dr("NL_PRO10") = "0"
                End Try

                dr("NL_MWST") = iBSInt(GetItemID(_satz, "NL_MWST"))
                ' These decimal fields get the same dot-to-comma replacement but have no inner
                ' Try. A failure here ends the copying for all later fields through the outer
                ' Catch.
                dr("KALKULIERT") = iBSStr(GetItemID(_satz, "KALKULIERT")).Replace(".", ",")
                dr("SOLLKOSTEN") = iBSStr(GetItemID(_satz, "SOLLKOSTEN")).Replace(".", ",")
                dr("ISTKOSTEN") = iBSStr(GetItemID(_satz, "ISTKOSTEN")).Replace(".", ",")
                dr("KOSTENSTELLE") = iBSInt(GetItemID(_satz, "KOSTENSTELLE"))
                dr("SACHKONTO") = iBSInt(GetItemID(_satz, "SACHKONTO"))
                dr("RUNDUNG") = iBSInt(GetItemID(_satz, "RUNDUNG"))
                dr("WAEHRUNG_KAL") = iBSStr(GetItemID(_satz, "WAEHRUNG_KAL")).Trim
                dr("WAEHRUNG_FAK") = iBSStr(GetItemID(_satz, "WAEHRUNG_FAK")).Trim
                dr("WAEHRUNG_FRD") = iBSInt(GetItemID(_satz, "WAEHRUNG_FRD"))

                ' An exchange rate that cannot be assigned falls back to "1" instead of "0".
                Try
                    dr("KURS_FWE") = iBSStr(GetItemID(_satz, "KURS_FWE")).Replace(".", ",")
                Catch ex As Exception
                    dr("KURS_FWE") = "1"
                End Try

                dr("UE_FIBU") = iBSStr(GetItemID(_satz, "UE_FIBU")).Trim
                dr("ZB") = iBSInt(GetItemID(_satz, "ZB"))
                dr("BANR") = iBSInt(GetItemID(_satz, "BANR"))
                dr("BANR2") = iBSInt(GetItemID(_satz, "BANR2"))
                dr("BANR3") = iBSInt(GetItemID(_satz, "BANR3"))
                dr("KDNR") = iBSInt(GetItemID(_satz, "KDNR"))
                dr("AD_TEXT1") = iBSStr(GetItemID(_satz, "AD_TEXT1")).Trim
                dr("AD_TEXT2") = iBSStr(GetItemID(_satz, "AD_TEXT2")).Trim
                dr("AD_TEXT3") = iBSStr(GetItemID(_satz, "AD_TEXT3")).Trim
                dr("USER_ANL") = iBSStr(GetItemID(_satz, "USER_ANL")).Trim

                Try
                    ' The creation and change dates use the same YYYYMMDD conversion. An empty or
                    ' short value leaves the column unset without stopping the copy.
                    tmp_DATUM = iBSStr(GetItemID(_satz, "DAT_ANL"))
                    dr("DAT_ANL") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try

                dr("USER_AEN") = iBSStr(GetItemID(_satz, "USER_AEN")).Trim

                Try
                    tmp_DATUM = iBSStr(GetItemID(_satz, "DAT_AEN"))
                    dr("DAT_AEN") = tmp_DATUM.Substring(6, 2) & "/" & _
                    tmp_DATUM.Substring(4, 2) & "/" & _
                    tmp_DATUM.Substring(0, 4)
                Catch ex As Exception
                End Try

                dr("PASSWORT") = iBSStr(GetItemID(_satz, "PASSWORT")).Trim
                dr("ANZ_MA") = iBSInt(GetItemID(_satz, "ANZ_MA"))
                dr("ANZ_TAGE") = iBSInt(GetItemID(_satz, "ANZ_TAGE"))
                dr("ANZ_STD") = iBSStr(GetItemID(_satz, "ANZ_STD")).Replace(".", ",")
                dr("FAK_AFA") = iBSStr(GetItemID(_satz, "FAK_AFA")).Replace(".", ",")
                dr("FAK_ZINS") = iBSStr(GetItemID(_satz, "FAK_ZINS")).Replace(".", ",")
                dr("FAK_REP") = iBSStr(GetItemID(_satz, "FAK_REP")).Replace(".", ",")
                dr("FAK_VERSI") = iBSStr(GetItemID(_satz, "FAK_VERSI")).Replace(".", ",")
                dr("FAK_STEUER") = iBSStr(GetItemID(_satz, "FAK_STEUER")).Replace(".", ",")
                ' Unlike the other FAK fields, FAK_EP has its own empty Catch. A failure leaves
                ' only this column unset.
                Try
                    dr("FAK_EP") = iBSStr(GetItemID(_satz, "FAK_EP")).Replace(".", ",")
                Catch ex As Exception
                End Try
                dr("LGK_FAK") = iBSStr(GetItemID(_satz, "LGK_FAK")).Replace(".", ",")
                ' LGK_SEL is converted with iBSDec instead of the dot-to-comma string replacement
                ' used for the neighbouring decimal fields.
                dr("LGK_SEL") = iBSDec(GetItemID(_satz, "LGK_SEL"))
                dr("KZ_RE_LI") = iBSStr(GetItemID(_satz, "KZ_RE_LI")).Trim
                ' The archive stores line breaks in TEXT as "|". Each one is turned back into a
                ' carriage return plus line feed.
                dr("TEXT") = iBSStr(GetItemID(_satz, "TEXT")).Trim.Replace("|", Chr(13) & Chr(10))

            Catch ex As Exception
            End Try

            ' The row is added even when the copying above stopped early. The rows loaded by Fill
            ' are still unchanged, so Update only sends this new row.
            dtKABPRO.Rows.Add(dr)

            Try
                ' A failed write, such as a rejected or incomplete row, is passed to
                ' GL.Fehlermeldung with a stack trace that includes file information. The method
                ' then ends normally.
                daKABPRO.Update(dtKABPRO)
            Catch ex As Exception
                Dim exstr As New StackTrace(ex, True)
                Dim ErrObj As New GL.Fehlermeldung(exstr, ex)
            End Try

        Catch ex As Exception
            ' Errors from the lookup, the question or the row handling are passed to
            ' GL.Fehlermeldung in the same way, and the Finally block still disposes the command.
            Dim exstr As New StackTrace(ex, True)
            Dim ErrObj As New GL.Fehlermeldung(exstr, ex)
        Finally
            ' Runs on every exit path, including the Skip branch, so the select command is never
            ' left undisposed.
            cmd.Dispose()
        End Try

    End Sub

End Class
