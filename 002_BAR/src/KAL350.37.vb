' Saves this form's current settings for the running program and user, then saves project data for
' the current company and project. Both phases follow the same path. A parameterised SELECT fills
' a DataTable through an adapter, and an OdbcCommandBuilder supplies the insert, update and delete
' commands. The text column of the first row is read into a string, PutItemID is called with that
' string, a key and a control value, and the string is stored back and sent with Update. The
' phases run in order, and any exception in the first returns before the second starts.
Imports System.Data.Odbc
Imports GL

Partial Class KAL350

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Expects cnnPGMKAIBS, the adapters and tables, PR_FIRMA and PROJEKT_NR to be set, and both
    ''' records to exist already. With no matching row, Rows(0) throws, the error goes to
    ''' GL.Fehlermeldung and nothing is written, so this method updates existing rows and never adds
    ''' one.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim DO_BEF = New OdbcCommand()
        DO_BEF.Parameters.Clear()

        Try
            DO_BEF.Connection = cnnPGMKAIBS

            ' ODBC binds the ? markers by position, so the parameters below must be added in the
            ' same order as PROGRAMM and BENUTZER appear in the WHERE clause.
            DO_BEF.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' Name and the user below together key the row, so each user keeps a separate settings
            ' row for this form.
            DO_BEF.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            DO_BEF.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            DO_BEF.CommandType = CommandType.Text
            ' The select command must be on the adapter before the OdbcCommandBuilder is created,
            ' because the builder derives its insert, update and delete statements from it.
            daKAVOR.SelectCommand = DO_BEF
            ' Clear empties the rows but keeps the columns, so a repeated call does not leave an
            ' old row in front of the fresh one that Rows(0) reads.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim KAVOR_CB As OdbcCommandBuilder
            KAVOR_CB = New OdbcCommandBuilder(daKAVOR)
            ' True names the generated parameters after the columns. The builder's update matches
            ' the row on its originally read values, so a row changed in the database after Fill
            ' makes Update raise a concurrency error, which lands in the Catch.
            daKAVOR.InsertCommand = KAVOR_CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVOR_CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVOR_CB.GetDeleteCommand(True)

            Dim sDRVOR As String = ""
            ' Only the first row is used. An empty result makes Rows(0) throw, and a DBNull in
            ' DRVOR fails the conversion to String; both end in the Catch with no save.
            sDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim kavorRow = dtKAVOR.Rows(0)

            ' Stores the window position so the form can later be placed where it was; the
            ' coordinates go in as the integers Location holds.
            PutItemID(sDRVOR, "X_POS", Location.X)
            PutItemID(sDRVOR, "Y_POS", Location.Y)

            PutItemID(sDRVOR, "Vorlage", DD_DV.Value)
            PutItemID(sDRVOR, "Art", DD_ART.Value)
            PutItemID(sDRVOR, "UZEI", H_UZEI.Value)
            PutItemID(sDRVOR, "DD_DRU", DD_DRU.Text)
            PutItemID(sDRVOR, "KOM2", H_KOM2.Value)
            PutItemID(sDRVOR, "BKR", DD_BKR.Value)
            PutItemID(sDRVOR, "Verteiler", SB_VT.Value)
            PutItemID(sDRVOR, "TBNummer", TBNummer)
            PutItemID(sDRVOR, "PfadnameMail", PfadnameMail)

            ' From here each toggle is stored as T when checked and F otherwise, under a key that
            ' mostly matches the control name; tsm_CENTER is the exception and is stored as
            ' ZENTRIERT.
            If tsm_CENTER.Checked = True Then
                PutItemID(sDRVOR, "ZENTRIERT", "T")
            Else
                PutItemID(sDRVOR, "ZENTRIERT", "F")
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(sDRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(sDRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TON.Checked = True Then
                PutItemID(sDRVOR, "tsm_TON", "T")
            Else
                PutItemID(sDRVOR, "tsm_TON", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(sDRVOR, "tsm_TT", "T")
            Else
                PutItemID(sDRVOR, "tsm_TT", "F")
            End If

            If tsm_EP0.Checked = True Then
                PutItemID(sDRVOR, "tsm_EP0", "T")
            Else
                PutItemID(sDRVOR, "tsm_EP0", "F")
            End If

            If tsm_ME0.Checked = True Then
                PutItemID(sDRVOR, "tsm_ME0", "T")
            Else
                PutItemID(sDRVOR, "tsm_ME0", "F")
            End If


            If tsm_WIF_BNR.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_BNR", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_BNR", "F")
            End If

            If tsm_WIF_ART.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_ART", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_ART", "F")
            End If

            If tsm_WIF_MKZ.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_MKZ", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_MKZ", "F")
            End If

            If tsm_WIF_RDA.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_RDA", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_RDA", "F")
            End If

            If tsm_WIF_LDA.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_LDA", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_LDA", "F")
            End If

            If tsm_WIF_BLV.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_BLV", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_BLV", "F")
            End If

            If tsm_WIF_BLB.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_BLB", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_BLB", "F")
            End If

            If tsm_WIF_KO1.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_KO1", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_KO1", "F")
            End If

            If tsm_WIF_UNZ.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_UNZ", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_UNZ", "F")
            End If

            If tsm_WIF_UEB.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_UEB", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_UEB", "F")
            End If

            If tsm_WIF_KO2.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_KO2", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_KO2", "F")
            End If

            If tsm_WIF_KTR.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_KTR", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_KTR", "F")
            End If

            If tsm_WIF_BKR.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_BKR", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_BKR", "F")
            End If

            If tsm_WIF_BUM.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_BUM", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_BUM", "F")
            End If

            If tsm_WIF_MBA.Checked = True Then
                PutItemID(sDRVOR, "tsm_WIF_MBA", "T")
            Else
                PutItemID(sDRVOR, "tsm_WIF_MBA", "F")
            End If

            If tsm_BUCHEN.Checked = True Then
                PutItemID(sDRVOR, "BUCHEN", "T")
            Else
                PutItemID(sDRVOR, "BUCHEN", "F")
            End If

            If tsm_BUCHEN_SEQ.Checked = True Then
                PutItemID(sDRVOR, "BUCHEN_SEQ", "T")
            Else
                PutItemID(sDRVOR, "BUCHEN_SEQ", "F")
            End If

            If tsm_BUFirma.Checked = True Then
                PutItemID(sDRVOR, "tsm_BUFirma", "T")
            Else
                PutItemID(sDRVOR, "tsm_BUFirma", "F")
            End If

            If tsm_MAKRO.Checked = True Then
                PutItemID(sDRVOR, "tsm_MAKRO", "T")
            Else
                PutItemID(sDRVOR, "tsm_MAKRO", "F")
            End If

            If tsm_PDF.Checked = True Then
                PutItemID(sDRVOR, "tsm_PDF", "T")
            Else
                PutItemID(sDRVOR, "tsm_PDF", "F")
            End If

            If tsm_PDF_1.Checked = True Then
                PutItemID(sDRVOR, "tsm_PDF_1", "T")
            Else
                PutItemID(sDRVOR, "tsm_PDF_1", "F")
            End If

            If tsm_HER.Checked = True Then
                PutItemID(sDRVOR, "tsm_HER", "T")
            Else
                PutItemID(sDRVOR, "tsm_HER", "F")
            End If

            If tsm_IST.Checked = True Then
                PutItemID(sDRVOR, "tsm_IST", "T")
            Else
                PutItemID(sDRVOR, "tsm_IST", "F")
            End If

            If tsm_DRUNA.Checked = True Then
                PutItemID(sDRVOR, "tsm_DRUNA", "T")
            Else
                PutItemID(sDRVOR, "tsm_DRUNA", "F")
            End If

            ' The key drops the suffix: tsm_P13_AUS is stored as tsm_P13.
            If tsm_P13_AUS.Checked = True Then
                PutItemID(sDRVOR, "tsm_P13", "T")
            Else
                PutItemID(sDRVOR, "tsm_P13", "F")
            End If


            If tsm_BRUAB.Checked = True Then
                PutItemID(sDRVOR, "tsm_BRUAB", "T")
            Else
                PutItemID(sDRVOR, "tsm_BRUAB", "F")
            End If

            If tsm_KURZ.Checked = True Then
                PutItemID(sDRVOR, "tsm_KURZ", "T")
            Else
                PutItemID(sDRVOR, "tsm_KURZ", "F")
            End If

            If tsm_MC.Checked = True Then
                PutItemID(sDRVOR, "tsm_MC", "T")
            Else
                PutItemID(sDRVOR, "tsm_MC", "F")
            End If

            If tsm_BAUHERR.Checked = True Then
                PutItemID(sDRVOR, "tsm_BAUHERR", "T")
            Else
                PutItemID(sDRVOR, "tsm_BAUHERR", "F")
            End If

            If tsm_OHNE_D.Checked = True Then
                PutItemID(sDRVOR, "tsm_OHNE_D", "T")
            Else
                PutItemID(sDRVOR, "tsm_OHNE_D", "F")
            End If

            If CB_AUF.Checked = True Then
                PutItemID(sDRVOR, "CB_AUF", "T")
            Else
                PutItemID(sDRVOR, "CB_AUF", "F")
            End If


            If CB_ANL.Checked = True Then
                PutItemID(sDRVOR, "CB_ANL", "T")
            Else
                PutItemID(sDRVOR, "CB_ANL", "F")
            End If

            If CB_BLASU.Checked = True Then
                PutItemID(sDRVOR, "CB_BLASU", "T")
            Else
                PutItemID(sDRVOR, "CB_BLASU", "F")
            End If



            ' AUF_LO and AUF_MA store their Value unchanged, not as a T/F flag.
            PutItemID(sDRVOR, "AUF_LO", AUF_LO.Value)
            PutItemID(sDRVOR, "AUF_MA", AUF_MA.Value)

            If CB_MRA.Checked = True Then
                PutItemID(sDRVOR, "CB_MRA", "T")
            Else
                PutItemID(sDRVOR, "CB_MRA", "F")
            End If

            If tsm_MRA_KOM.Checked = True Then
                PutItemID(sDRVOR, "tsm_MRA_KOM", "T")
            Else
                PutItemID(sDRVOR, "tsm_MRA_KOM", "F")
            End If

            If tsm_ARNR.Checked = True Then
                PutItemID(sDRVOR, "tsm_ARNR", "T")
            Else
                PutItemID(sDRVOR, "tsm_ARNR", "F")
            End If

            ' tsm_ENDE is stored under the key CB_ENDE.
            If tsm_ENDE.Checked = True Then
                PutItemID(sDRVOR, "CB_ENDE", "T")
            Else
                PutItemID(sDRVOR, "CB_ENDE", "F")
            End If

            If tsm_DB.Checked = True Then
                PutItemID(sDRVOR, "tsm_DB", "T")
            Else
                PutItemID(sDRVOR, "tsm_DB", "F")
            End If

            If tsm_ZUS.Checked = True Then
                PutItemID(sDRVOR, "tsm_ZUS", "T")
            Else
                PutItemID(sDRVOR, "tsm_ZUS", "F")
            End If

            If tsm_LEI.Checked = True Then
                PutItemID(sDRVOR, "tsm_LEI", "T")
            Else
                PutItemID(sDRVOR, "tsm_LEI", "F")
            End If

            ' CB_WARTEN is stored as VerteilerWarten, and the next two checkboxes are stored as
            ' Mit_AEZ and Mit_AOZ.
            If CB_WARTEN.Checked = True Then
                PutItemID(sDRVOR, "VerteilerWarten", "T")
            Else
                PutItemID(sDRVOR, "VerteilerWarten", "F")
            End If

            If CB_AEZ.Checked = True Then
                PutItemID(sDRVOR, "Mit_AEZ", "T")
            Else
                PutItemID(sDRVOR, "Mit_AEZ", "F")
            End If

            If CB_AOZ.Checked = True Then
                PutItemID(sDRVOR, "Mit_AOZ", "T")
            Else
                PutItemID(sDRVOR, "Mit_AOZ", "F")
            End If

            If tsm_OZANZ.Checked = True Then
                PutItemID(sDRVOR, "tsm_OZANZ", "T")
            Else
                PutItemID(sDRVOR, "tsm_OZANZ", "F")
            End If

            If CB_ZUG.Checked = True Then
                PutItemID(sDRVOR, "CB_ZUG", "T")
            Else
                PutItemID(sDRVOR, "CB_ZUG", "F")
            End If

            If CB_XRECHNUNG.Checked = True Then
                PutItemID(sDRVOR, "CB_XRECHNUNG", "T")
            Else
                PutItemID(sDRVOR, "CB_XRECHNUNG", "F")
            End If

            If CB_UBL.Checked = True Then
                PutItemID(sDRVOR, "CB_UBL", "T")
            Else
                PutItemID(sDRVOR, "CB_UBL", "F")
            End If

            ' These controls are stored by their Text. tst_P13 and tst_P14 go under the keys K146
            ' and K150.
            PutItemID(sDRVOR, "DD_BANK", DD_BANK.Text)
            PutItemID(sDRVOR, "K146", tst_P13.Text)
            PutItemID(sDRVOR, "K150", tst_P14.Text)
            PutItemID(sDRVOR, "tst_BLATT", tst_BLATT.Text)
            PutItemID(sDRVOR, "tst_PROJEKT", tst_PROJEKT.Text)


            ' H_TEXT is stored under a key built from the Art letter, so each Art keeps its own
            ' text. For example, with DD_ART at S it goes to TEXT_S and TEXT_N is left as it was.
            ' A letter other than N, A, S, T, B, G, K or V writes no text key at all.
            If DD_ART.Value = "N" Then
                PutItemID(sDRVOR, "TEXT_N", H_TEXT.Value)
            ElseIf DD_ART.Value = "A" Then
                PutItemID(sDRVOR, "TEXT_A", H_TEXT.Value)
            ElseIf DD_ART.Value = "S" Then
                PutItemID(sDRVOR, "TEXT_S", H_TEXT.Value)
            ElseIf DD_ART.Value = "T" Then
                PutItemID(sDRVOR, "TEXT_T", H_TEXT.Value)
            ElseIf DD_ART.Value = "B" Then
                PutItemID(sDRVOR, "TEXT_B", H_TEXT.Value)
            ElseIf DD_ART.Value = "G" Then
                PutItemID(sDRVOR, "TEXT_G", H_TEXT.Value)

            ElseIf DD_ART.Value = "K" Then
                PutItemID(sDRVOR, "TEXT_K", H_TEXT.Value)
            ElseIf DD_ART.Value = "V" Then
                PutItemID(sDRVOR, "TEXT_V", H_TEXT.Value)


            End If

            ' Exactly one letter is stored. H wins when tsm_HSTU is checked, even if tsm_JSTU is
            ' checked too; J needs tsm_HSTU unchecked; K covers both unchecked.
            If tsm_HSTU.Checked = True Then
                PutItemID(sDRVOR, "tsm_STW", "H")
            ElseIf tsm_JSTU.Checked = True Then
                PutItemID(sDRVOR, "tsm_STW", "J")
            Else
                PutItemID(sDRVOR, "tsm_STW", "K")
            End If

            ' The first checked box in the order PDF, VOR, DRD, DRW, EXL decides the AUSGABE
            ' letter. With none of the five checked, no AUSGABE call is made, so whatever sDRVOR
            ' already held for that key stays.
            If CB_PDF.Checked = True Then
                PutItemID(sDRVOR, "AUSGABE", "P")
            ElseIf CB_VOR.Checked = True Then
                PutItemID(sDRVOR, "AUSGABE", "V")
            ElseIf CB_DRD.Checked = True Then
                PutItemID(sDRVOR, "AUSGABE", "D")
            ElseIf CB_DRW.Checked = True Then
                PutItemID(sDRVOR, "AUSGABE", "W")
            ElseIf CB_EXL.Checked = True Then
                PutItemID(sDRVOR, "AUSGABE", "E")
            End If

            If CB_SS.Checked = True Then
                PutItemID(sDRVOR, "Mit_SS", "T")
            Else
                PutItemID(sDRVOR, "Mit_SS", "F")
            End If

            ' CB_AOZ is read a second time here, so Mit_OZ always carries the same T/F as Mit_AOZ.
            If CB_AOZ.Checked = True Then
                PutItemID(sDRVOR, "Mit_OZ", "T")
            Else
                PutItemID(sDRVOR, "Mit_OZ", "F")
            End If

            If CB_LT.Checked = True Then
                PutItemID(sDRVOR, "Mit_LT", "T")
            Else
                PutItemID(sDRVOR, "Mit_LT", "F")
            End If

            If tsm_BLATT_SORT.Checked = True Then
                PutItemID(sDRVOR, "tsm_BLATT_SORT", "T")
            Else
                PutItemID(sDRVOR, "tsm_BLATT_SORT", "F")
            End If

            PutItemID(sDRVOR, "DD_MKZ", DD_MKZ.Value)

            If tsm_BR_ZUS.Checked = True Then
                PutItemID(sDRVOR, "tsm_BR_ZUS", "T")
            Else
                PutItemID(sDRVOR, "tsm_BR_ZUS", "F")
            End If

            If CB_QUER.Checked = True Then
                PutItemID(sDRVOR, "CB_QUER", "T")
            Else
                PutItemID(sDRVOR, "CB_QUER", "F")
            End If

            ' Whatever sDRVOR holds after all the PutItemID calls replaces the column. PROGRAMM
            ' and BENUTZER get the same values the query filtered on, so the row keeps its
            ' identity.
            kavorRow.Item("DRVOR") = sDRVOR
            kavorRow.Item("PROGRAMM") = Name
            kavorRow.Item("BENUTZER") = AppVar.BENUTZER
            ' Update sends the one modified row through the generated UpdateCommand; nothing
            ' reaches the database before this line.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' A new StackTrace records where the failure was handled and is passed, together with
            ' the exception, to GL.Fehlermeldung.
            Dim stacktrace1 = New StackTrace()
            Dim fehler1 = New GL.Fehlermeldung(stacktrace1, ex, False, "")
            ' Returning here skips the KABPRZ phase, so a failed settings save also leaves the
            ' project data unwritten. The Finally block still runs before the method exits.
            Return
        Finally
            ' The command is disposed on success, on failure and on the Return alike.
            If DO_BEF IsNot Nothing Then
                DO_BEF.Dispose()
            End If
        End Try

        ' The second phase stores project data per company and project, not per user, so all users
        ' of a project share it.
        Dim DO_BEF_PRZ = New OdbcCommand()
        DO_BEF_PRZ.Parameters.Clear()
        Try

            Dim sDaten As String
            DO_BEF_PRZ.Connection = cnnPGMKAIBS
            DO_BEF_PRZ.CommandText = "SELECT * FROM KABPRZ WHERE " +
                    "FIRMA = ? AND " +
                    "PROJEKT = ?"
            ' Added in marker order: FIRMA as an integer, PROJEKT as text.
            DO_BEF_PRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            DO_BEF_PRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            DO_BEF_PRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = DO_BEF_PRZ
            ' A new DataTable replaces the field on each call, so no rows or schema from an
            ' earlier call carry over.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            Dim CB1 As OdbcCommandBuilder
            CB1 = New OdbcCommandBuilder(daKABPRZ)

            daKABPRZ.InsertCommand = CB1.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = CB1.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = CB1.GetDeleteCommand(True)


            ' As in the first phase, a missing row or a DBNull in DATEN ends in the Catch with
            ' nothing saved.
            sDaten = dtKABPRZ.Rows(0).Item("DATEN")

            PutItemID(sDaten, "ANSCHRIFT_AG_350", BAUHERR.Value)
            PutItemID(sDaten, "ANSCHRIFT_PL_350", PLANER.Value)
            ' H_TB is stored as its full RTF, formatting codes included, not as plain text.
            PutItemID(sDaten, "TEXPRO", H_TB.Rtf)
            PutItemID(sDaten, "AUSF", H_KOM1.Value)


            ' FIRMA and PROJEKT are set to the filter values again. Update then writes the single
            ' changed row through the generated UpdateCommand.
            dtKABPRZ.Rows(0).Item("DATEN") = sDaten
            dtKABPRZ.Rows(0).Item("FIRMA") = PR_FIRMA
            dtKABPRZ.Rows(0).Item("PROJEKT") = PROJEKT_NR
            daKABPRZ.Update(dtKABPRZ)

        Catch ex As Exception
            ' Reporting works as in the first phase. The Return here only ends the method, since
            ' nothing follows the Try block.
            Dim stacktrace1 = New StackTrace()
            Dim fehler1 = New GL.Fehlermeldung(stacktrace1, ex, False, "")
            Return
        Finally
            ' Disposed on every path, as in the first phase.
            If DO_BEF_PRZ IsNot Nothing Then
                DO_BEF_PRZ.Dispose()

            End If
        End Try

    End Sub

End Class
