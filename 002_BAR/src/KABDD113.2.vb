' Renumbers the positions of the current project in twelve ODBC tables, using the values a user
' has entered in the OZANZ grid, and logs every table update that fails. F8_Click drives the whole
' run. It counts the grid rows that have a PO and asks for confirmation. For each such row it
' builds the new number with KAS113_RSHIFT and moves the matching row in each table. Only after
' the loop does it restore the company key of all parked rows. Both KABDD113_PROTO overloads share
' state with the inline error handlers: the dtPROTO table, its current row drPROTO and the AnzFeh
' counter, which F8_Click resets at the start of each run. The collected lines go to a text file
' that is shown only when AnzFeh is above zero.
Imports GL
Imports iBSWindowsControls2.MYCTRL
Imports iBSWindowsControls2.MYCTRL.INFMYSQL
Imports iBSWindowsControls2.MYCTRL.INFMYODBC

Partial Friend Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Renumbers every grid row with a PO value in all related tables of the current project, after
    ''' the user confirms. Each moved row is parked under company key 268 until the whole grid is
    ''' done. All parked rows of the project are then returned to BAR_Global.PR_FIRMA with one
    ''' update per table. Failures in the logged tables are counted in AnzFeh and written to a
    ''' per-user text file, which is opened in Notepad.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' The button is briefly painted in F8Farbe and then set back to F8_FARBE_H, as visible
        ' feedback that the click was taken.
        Me.F8.BackColor = BAR_Global.F8Farbe
        ' The refresh paints the pressed colour before the 100 ms sleep blocks the UI thread;
        ' without it the flash would not be seen.
        Me.Refresh()
        Threading.Thread.Sleep(100)
        ' F8_FARBE_H is the resting colour the button keeps for the rest of the run, including
        ' while the long save loop below blocks the UI thread.
        Me.F8.BackColor = BAR_Global.F8_FARBE_H

        ' Only rows with a non-blank PO are counted, the same test the save loop uses, so the
        ' number in the prompt matches the rows that will be processed.
        Dim AnzzValues As Integer = 0
        Dim drzValues As Infragistics.Win.UltraWinGrid.UltraGridRow


        ' The count walks the same Rows collection as the save loop further down, so both see the
        ' same rows in the same state. Example: five grid rows, two of them with a blank or
        ' whitespace-only PO, give 3 in the prompt and 3 processed positions.
        For Each drzValues In Me.OZANZ.Rows
            ' iBSStr yields a string for Trim, so a PO that holds only spaces counts as blank. The
            ' empty Then branch leaves such rows out of the count.
            If GLModule.iBSStr(drzValues.Cells("PO").Value).Trim = "" Then
            Else
                AnzzValues = AnzzValues + 1
            End If
        Next

        ' ASKText is cleared before PutItemID adds its keyed items, so no text or button from an
        ' earlier dialog carries over into this one.
        BAR_Global.ASKText = ""

        ' T0 carries the count, and T1 to T5 are written with empty strings so that every key is
        ' present. B0 and B1 hold the two button captions; B2 to B5 are empty. If no row has a PO,
        ' the prompt shows 0, and confirming it skips every row but still runs the restore phase.
        UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & AnzzValues & "' Positionen jetzt gespeichert werden?")
        UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")

        UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
        ' Reset before the dialog so that a value left by an earlier dialog cannot pass the check
        ' below. Anything below 1 cancels before the database is touched.
        BAR_Global.DollarStatus = 0
        ' The dialog answer is read only through DollarStatus after this call; nothing else from
        ' ASK is used here.
        BAR_Subs.ASK()
        If BAR_Global.DollarStatus < 1 Then
            Exit Sub
        End If


        ' One command object serves every update below. Its parameters are cleared before each use
        ' because ODBC binds them by position, and leftovers would shift every value.
        Dim cmdValue As New Odbc.OdbcCommand

        ' Holds one error line per failed table update. It is only written out when AnzFeh is
        ' above zero.
        dtPROTO = New DataTable("PROTO")

        ' TEXT is the only column. The inline catch blocks and both KABDD113_PROTO overloads write
        ' one line each into it, and the file writer at the end reads only this column.
        dtPROTO.Columns.Add("TEXT", GetType(String))

        ' AnzFeh is a field shared with KABDD113_PROTO, so it must be reset here at the start of
        ' every click. Otherwise errors from an earlier run would be added to the count shown at
        ' the end.
        AnzFeh = 0

        ' These two strings are shared by all inline catch blocks of the loop. Each catch refills
        ' both through KAS113_LSHIFT before building its line, so an earlier value never reaches
        ' the log.
        Dim ALT_OZ As String = ""
        Dim NEU_OZ As String = ""

        ' The status text and the Refresh that follows make the message visible before the loop
        ' keeps the UI thread busy.
        MyBase.iBS_SetStatusText("Speichern der Positionen aktiv...")
        Me.Refresh()


        ' The bar is sized to all grid rows. UPB.PerformStep runs for every row, including those
        ' skipped for a blank PO, so the bar ends full.
        L_PB_ANZ("EIN", Me.OZANZ.Rows.Count)

        ' Anz only feeds the success message. It is not used when errors occurred.
        Dim Anz As Integer = 0

        ' OZANZNEU is declared outside the loop and reused. After the RSHIFT call it is read as
        ' the new number for all twelve updates of that row and for any log line written for it.
        Dim OZANZNEU As String = ""

        Dim drOZANZ As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Parking under 268 makes the result independent of the row order. Example of a swap: a
        ' row with old OZ 1 and new OZ 2 is parked as 268/2. The next row, with old OZ 2 and new
        ' OZ 1, still finds only the original position 2 under PR_FIRMA and parks it as 268/1. The
        ' restore phase then brings both back.
        For Each drOZANZ In Me.OZANZ.Rows

            UPB.PerformStep()

            ' The row being processed is activated and selected, so the user can follow the
            ' progress in the grid. It is cleared again at the end of each pass.
            drOZANZ.Activated = True
            drOZANZ.Selected = True


            ' Rows with a blank PO only advance the progress bar; no table is changed for them.
            If GLModule.iBSStr(drOZANZ.Cells("PO").Value).Trim = "" Then
            Else

                ' Anz counts processed positions whether their updates succeed or not, so the
                ' closing message reports attempted positions.
                Anz = Anz + 1

                Dim OZANZTMP As String = ""

                ' The new position number is built from the S5 to S1 and PO cells of the grid row.
                ' The old number is the OZ cell, used in the WHERE clauses below.
                KAS113.KAS113_RSHIFT(OZANZNEU, OZANZTMP,
                                    GLModule.iBSStr(drOZANZ.Cells("S5").Value).Trim,
                                    GLModule.iBSStr(drOZANZ.Cells("S4").Value).Trim,
                                    GLModule.iBSStr(drOZANZ.Cells("S3").Value).Trim,
                                    GLModule.iBSStr(drOZANZ.Cells("S2").Value).Trim,
                                    GLModule.iBSStr(drOZANZ.Cells("S1").Value).Trim,
                                    GLModule.iBSStr(drOZANZ.Cells("PO").Value).Trim,
                                    "")

                cmdValue.Parameters.Clear()
                ' Each table has its own Try, so a failure in one table does not stop the updates
                ' of the remaining tables for the same row.
                Try

                    ' Setting FIRMA to 268 together with the new OZ takes the row out of the FIRMA
                    ' = PR_FIRMA filter. A later grid row whose old number equals this new number
                    ' therefore cannot move it a second time. Example: positions 1 and 2 become 2
                    ' and 3. Row 1 is stored as 268 with OZ 2, so the update for old OZ 2 matches
                    ' only the original position 2 and not the one just moved.
                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABPOS SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    ' Parameters must be added in the order of the question marks: new OZ,
                    ' company, project, old OZ. Two parameters named OZ work only because ODBC
                    ' ignores the names.
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    ' Unlike the PO and S cells, the old OZ is passed without Trim. The WHERE
                    ' clause therefore compares the cell value exactly as the grid holds it.
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    ' The count of affected rows is not checked. A position that has no row in a
                    ' table matches nothing, raises no error and adds nothing to AnzFeh.
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    ' ALT_OZ and NEU_OZ are filled only here, from the old and new numbers passed
                    ' through KAS113_LSHIFT, so the log line shows both forms.
                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         ALT_OZ)

                    ' The new number goes through the same LSHIFT call with the same BAR_Global
                    ' arguments as the old one, so both sides of the arrow in the log line are
                    ' built the same way.
                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         NEU_OZ)

                    ' The text has the same layout as the one the three-argument KABDD113_PROTO
                    ' builds, so a log line looks alike whichever path wrote it; only the table
                    ' name in brackets differs.
                    drPROTO.Item("TEXT") = "[KABPOS] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    ' AnzFeh counts failed table updates, not positions, so a single position can
                    ' add up to six errors.
                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                ' Same renumbering in OKABPOS, with the same 268 key and the same parameter order.
                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' OKABPOS is moved with the same WHERE filter, so its row for this position
                    ' lands on the same parked key and new OZ as the KABPOS row.
                    cmdValue.CommandText = "UPDATE OKABPOS SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         ALT_OZ)

                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         NEU_OZ)

                    ' The bracketed name tells the reader of the log which of the twelve tables
                    ' refused the update for this position.
                    drPROTO.Item("TEXT") = "[OKABPOS] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' KABTL follows the same pattern. The WHERE clause again requires FIRMA =
                    ' PR_FIRMA, so a KABTL row already parked in this run is not touched twice.
                    cmdValue.CommandText = "UPDATE KABTL SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         ALT_OZ)

                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         NEU_OZ)


                    ' The inline handler adds the row and raises AnzFeh itself; these handlers do
                    ' not go through KABDD113_PROTO.
                    drPROTO.Item("TEXT") = "[KABTL] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try


                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' KABEKT rows of the position are parked under 268 with the new OZ, like the
                    ' tables before.
                    cmdValue.CommandText = "UPDATE KABEKT SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         ALT_OZ)

                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         NEU_OZ)


                    drPROTO.Item("TEXT") = "[KABEKT] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' KABMED is the last table in the loop whose failure is logged inline before
                    ' the helper-based tables start.
                    cmdValue.CommandText = "UPDATE KABMED SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         ALT_OZ)

                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                         BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                         BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                         NEU_OZ)


                    drPROTO.Item("TEXT") = "[KABMED] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try


                ' For this table and for KABAOP, KABPOT, KABPON, KABPOV and KABME4, a failed
                ' update is logged and counted in AnzFeh like the tables above.
                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' The statement and its parameter order are the same as in the inline-logged
                    ' tables; only the error handling differs.
                    cmdValue.CommandText = "UPDATE KABKTM SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' The three-argument overload receives the raw old OZ and the new number,
                    ' builds the same log text as the inline handlers and raises AnzFeh, so
                    ' nothing more is needed here.
                    KABDD113_PROTO("KABKTM", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABAOP SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' A failed KABAOP update adds exactly one line and one to AnzFeh through the
                    ' helper.
                    KABDD113_PROTO("KABAOP", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try


                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    ' KABGOZ lies between the helper-logged tables but writes its log line inline.
                    ' The result is the same text and the same single AnzFeh step.
                    cmdValue.CommandText = "UPDATE KABGOZ SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception

                    drPROTO = dtPROTO.NewRow

                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(drOZANZ.Cells("OZ").Value),
                                          BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                          BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                          ALT_OZ)

                    KAS113.KAS113_LSHIFT(OZANZNEU,
                                        BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                                        BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                                        NEU_OZ)

                    drPROTO.Item("TEXT") = "[KABGOZ] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "]."
                    dtPROTO.Rows.Add(drPROTO)

                    ' Here the count is raised directly, because this catch block does not call
                    ' KABDD113_PROTO.
                    AnzFeh = AnzFeh + 1


                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABPOT SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' KABPOT failures go through the helper and are counted there.
                    KABDD113_PROTO("KABPOT", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABPON SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' KABPON failures are logged and counted through the helper.
                    KABDD113_PROTO("KABPON", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABPOV SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' KABPOV failures are logged and counted through the helper.
                    KABDD113_PROTO("KABPOV", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

                cmdValue.Parameters.Clear()
                Try

                    cmdValue.Connection = cnnPGMKAIBS
                    cmdValue.CommandText = "UPDATE KABME4 SET FIRMA = 268, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZNEU
                    cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmdValue.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = GLModule.iBSStr(drOZANZ.Cells("OZ").Value)
                    cmdValue.CommandType = CommandType.Text
                    cmdValue.ExecuteNonQuery()

                Catch Fehler As Exception
                    ' KABME4 is the twelfth and last table moved for each position; its failures
                    ' also go through the helper.
                    KABDD113_PROTO("KABME4", GLModule.iBSStr(drOZANZ.Cells("OZ").Value), OZANZNEU)

                Finally
                    If cmdValue IsNot Nothing Then cmdValue.Dispose()

                End Try

            End If

            ' Clearing activation and selection here keeps only the current row highlighted while
            ' the loop moves on.
            drOZANZ.Activated = False
            drOZANZ.Selected = False

        Next

        ' The restore may only run after the loop. Returning rows to PR_FIRMA earlier would let
        ' later grid rows match positions that have already been moved.
        MyBase.iBS_SetStatusText("Wiederherstellung der Daten aktiv...")
        ' The Refresh shows the new status text before the twelve restore updates run.
        Me.Refresh()


        ' Every row of the project still on 268 goes back to the real company key, in each of the
        ' twelve tables renumbered above. Errors in this phase are logged and counted in
        ' AnzFeh.
        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' There is no OZ condition, so one statement brings back every row of the project
            ' parked under 268 in this table, whichever grid row moved it. A row of the project
            ' that was already on 268 before this run is brought back too.
            cmdValue.CommandText = "UPDATE KABPOS SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            ' Parameters follow the order of the question marks: company first, then project. The
            ' 268 is written into the statement and not bound.
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            ' Restore errors go straight to the one-argument overload and include the exception
            ' message, while renumbering errors show the old and new numbers instead.
            KABDD113_PROTO("[KABPOS] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' If a restore fails, that table's moved rows stay on 268 with their new OZ. Such rows
            ' are picked up by the restore phase of the next run for this project, because it also
            ' matches FIRMA = 268 and PROJEKT.
            cmdValue.CommandText = "UPDATE OKABPOS SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[OKABPOS] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' KABTL is restored in the same order in which it was renumbered; the order of the
            ' restore statements does not affect the result, since each touches only its own
            ' table.
            cmdValue.CommandText = "UPDATE KABTL SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABTL] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABEKT SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABEKT] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABMED SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABMED] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' From here on, the restore covers the tables whose renumbering errors were logged
            ' through the helper or inline in the loop; every table is restored the same way
            ' regardless of that.
            cmdValue.CommandText = "UPDATE KABKTM SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABKTM] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABAOP SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABAOP] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' KABGOZ is restored with the same two parameters as the other eleven tables.
            cmdValue.CommandText = "UPDATE KABGOZ SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABGOZ] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABPOT SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABPOT] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABPON SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABPON] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "UPDATE KABPOV SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABPOV] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        cmdValue.Parameters.Clear()
        Try

            cmdValue.Connection = cnnPGMKAIBS
            ' KABME4 is the twelfth and last restore. Any errors above have been added to dtPROTO
            ' before the message and the file are produced.
            cmdValue.CommandText = "UPDATE KABME4 SET FIRMA = ? WHERE FIRMA = 268 AND PROJEKT = ?"
            cmdValue.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdValue.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdValue.CommandType = CommandType.Text
            cmdValue.ExecuteNonQuery()

        Catch Fehler As Exception
            KABDD113_PROTO("[KABME4] Fehler bei der Wiederherstellung der Daten: " & Fehler.Message)

        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()

        End Try

        ' The check avoids indexing an empty grid. With at least one row, the first row is made
        ' current again once the run is over.
        If Me.OZANZ.Rows.Count > 0 Then
            Me.OZANZ.Rows(0).Activated = True
            Me.OZANZ.Rows(0).Selected = True
        End If

        MyBase.iBS_SetStatusText("Fertig.")
        Me.Refresh()

        ' AUS with a count of 0 closes the progress display that was opened with EIN and the row
        ' count.
        L_PB_ANZ("AUS", 0)

        ' AnzFeh counts every failed statement from both phases. Example: two positions whose
        ' KABTL update fails, plus one failed KABPOS restore, give 3 and lead to the error branch.
        If AnzFeh = 0 Then

            BAR_Global.ASKText = ""

            ' Anz reports attempted positions, so this message shows the same number as the first
            ' prompt whenever no update failed.
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & Anz & "' Positionen gespeichert.!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            ' DollarStatus is reset before the dialog, and its value is not read afterwards, since
            ' B0 is the only button offered.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        Else

            BAR_Global.ASKText = ""

            ' The dialog reports the number of failed statements, not of positions; the detailed
            ' lines follow in the file below.
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind '" & AnzFeh & "' Fehler aufgetreten!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' The file name depends only on the user, so each run with errors replaces that user's
            ' previous log.
            Dim Name As String = BAR_Global.TMPDIR & "\KABDD113_" & AppVar.BENUTZER & ".txt"

            ' CreateText creates the file or overwrites an existing one. It throws if the folder
            ' in TMPDIR does not exist, and that error is not caught here.
            Dim fs As IO.StreamWriter = IO.File.CreateText(Name)

            ' Date.Now is turned into text with the current culture's format.
            fs.Write("Protokoll Neunummerierung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            ' The header reads the first row of dtKABPRO, so the project row has to be loaded
            ' before this button is used.
            fs.Write("Projekt: " & GLModule.iBSStr(BAR_Global.PROJEKT_NR).Trim & " - " &
                                  GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbNewLine & vbNewLine)

            ' Lines come out in the order they were added: all renumbering errors row by row, in
            ' table order, followed by the restore errors.
            For Each dr As DataRow In dtPROTO.Rows

                fs.Write(dr.Item("TEXT") & vbNewLine)

            Next

            ' The writer is closed before Notepad starts, so all lines are flushed to the file.
            fs.Close()

            ' Notepad is started as a separate process with the log path as its argument. The
            ' handler does not wait for it to close.
            System.Diagnostics.Process.Start("notepad.exe", Name)

        End If

    End Sub

    ''' <summary>
    ''' Three-argument overload used by the catch blocks of KABKTM, KABAOP, KABPOT, KABPON, KABPOV
    ''' and KABME4. It turns the old and new number into their logged form and hands the finished
    ''' text to the one-argument overload, which adds the row and counts the error.
    ''' </summary>
    Private Sub KABDD113_PROTO(ByVal Tabelle As String, ByVal OZ As String, ByVal OZNEU As String)
        ' Local strings keep this overload from touching the ALT_OZ and NEU_OZ variables of
        ' F8_Click.
        Dim ALT_OZ As String = ""
        Dim NEU_OZ As String = ""

        ' Called with the same BAR_Global arguments as the inline handlers, so both paths produce
        ' the same form of the old number.
        KAS113.KAS113_LSHIFT(OZ,
                             BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                             BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                             ALT_OZ)

        ' The new number is passed through the same call, so the text shows both numbers in the
        ' same form.
        KAS113.KAS113_LSHIFT(OZNEU,
                             BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND,
                             BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND,
                             NEU_OZ)

        ' AnzFeh is raised inside the one-argument overload, so callers of either overload must
        ' not raise it again.
        KABDD113_PROTO("[" & Tabelle & "] Fehler beim Übertragen in die neue Positionsnummer [" & ALT_OZ & "-->" & NEU_OZ & "].")
    End Sub

    ''' <summary>
    ''' One-argument overload: it appends one line to dtPROTO and raises AnzFeh by one. dtPROTO must
    ''' already have been created with its TEXT column in F8_Click before this is called. drPROTO is
    ''' a field, so it is overwritten on every call.
    ''' </summary>
    Private Sub KABDD113_PROTO(ByVal Text As String)
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = Text
        dtPROTO.Rows.Add(drPROTO)
        ' Every logged line counts as exactly one error. Example: three calls during one run give
        ' AnzFeh 3 and three lines in the file.
        AnzFeh = AnzFeh + 1
    End Sub


End Class
