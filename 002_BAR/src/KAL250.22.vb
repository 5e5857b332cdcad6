' Saves the KAL250 form's state into stored settings strings. L_SETZE_VG writes the window
' position, option flags, output mode and per-type text into the current user's KAVOR row, writes
' client, planner and ELO values into the project's KABPRZ row, and then calls L_SETZE_ATX.
' L_SETZE_ATX stores the rich text of H_ANFANG and H_ENDE in two further KAVOR rows that are keyed
' by fixed BENUTZER values instead of by the user. Every save follows one pattern: select the row
' with a parameterized ODBC command on cnnPGMKAIBS, build the write commands with a command
' builder, read one settings string from row 0, set keys in it with UFModule.PutItemID, write it
' back and call Update. The adapters daKAVOR and daKABPRZ and their tables are shared and reloaded
' for each step, and any exception ends the whole save at that point.
Imports GL

Partial Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Stores the opening and closing rich texts for the current DD_ART value, each only when its
    ''' editor is enabled. The opening text goes to the KAVOR row with BENUTZER 'KAL250_ANF' and the
    ''' closing text to the one with 'KAL250_END', so these rows belong to the form as a whole, not
    ''' to a user. The two blocks run in order, and an exception in the first exits the method
    ''' before the second runs.
    ''' </summary>
    Private Sub L_SETZE_ATX()


        ' When H_ANFANG is disabled this block is skipped entirely and the stored opening text
        ' stays as it was.
        If H_ANFANG.Enabled = True Then

            Dim SQLCOMM As New Odbc.OdbcCommand
            SQLCOMM.Parameters.Clear()
            Try
                SQLCOMM.Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the parameters must be added in the order
                ' the ? marks appear, PROGRAMM first and then BENUTZER; the names passed to Add do
                ' not bind them.
                SQLCOMM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                SQLCOMM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                SQLCOMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "KAL250_ANF"
                SQLCOMM.CommandType = CommandType.Text
                daKAVOR.SelectCommand = SQLCOMM
                ' dtKAVOR is shared with the other saves in this class, so it is cleared before
                ' filling to hold only this row set.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder derives its insert, update and delete statements from the
                ' SelectCommand assigned just above, so that assignment must come first; passing
                ' True makes the generated parameters use the column names.
                Dim KAVOR_CB As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = KAVOR_CB.GetInsertCommand(True)
                daKAVOR.UpdateCommand = KAVOR_CB.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = KAVOR_CB.GetDeleteCommand(True)
                Dim DRVOR As String = ""
                ' No row is created here, unlike the closing-text block below: without a
                ' KAL250_ANF row, Rows(0) throws, the catch runs and the method exits without
                ' saving either text. A DBNull DRVOR fails here as well, because the implicit
                ' conversion to String throws.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                Dim KAVOR_ROW As DataRow = dtKAVOR.Rows(0)
                ' The key is ANFANG_ followed by the type letter, e.g. DD_ART 'M' stores under
                ' ANFANG_M, so each of the eight types F, E, N, M, B, P, G and A keeps its own
                ' opening text in the same string. Any other value leaves DRVOR unchanged, but the
                ' row is still written back.
                If DD_ART.Value = "F" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_F", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "E" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_E", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "N" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_N", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "M" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_M", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "B" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_B", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "P" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_P", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "G" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_G", H_ANFANG.Rtf)
                ElseIf DD_ART.Value = "A" Then
                    UFModule.PutItemID(DRVOR, "ANFANG_A", H_ANFANG.Rtf)
                End If
                ' The string that was passed to PutItemID is what gets written back; PROGRAMM and
                ' BENUTZER are set to the same values the select used.
                KAVOR_ROW.Item("DRVOR") = DRVOR
                KAVOR_ROW.Item("PROGRAMM") = Me.Name
                KAVOR_ROW.Item("BENUTZER") = "KAL250_ANF"

                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                ' The exception goes to Fehlermeldung together with the current stack trace; Exit
                ' Sub still runs the Finally block, so the command is disposed before leaving.
                Dim E As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                SQLCOMM?.Dispose()
            End Try
        End If

        If H_ENDE.Enabled = True Then

            Dim SQLCOMM As New Odbc.OdbcCommand
            SQLCOMM.Parameters.Clear()
            Try
                SQLCOMM.Connection = cnnPGMKAIBS
                SQLCOMM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                SQLCOMM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                SQLCOMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "KAL250_END"
                SQLCOMM.CommandType = CommandType.Text
                daKAVOR.SelectCommand = SQLCOMM
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim KAVOR_CB As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = KAVOR_CB.GetInsertCommand(True)
                daKAVOR.UpdateCommand = KAVOR_CB.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = KAVOR_CB.GetDeleteCommand(True)
                Dim DRVOR As String = ""
                ' Fill runs a second time here, and the row count it returns chooses the path:
                ' when it is 0 there is no KAL250_END row yet, so one is seeded. The seeded string
                ' holds an empty entry for each of the eight ENDE_ keys, and the row is inserted
                ' at once, before the current type's text is set.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim NEWROW As DataRow = dtKAVOR.NewRow
                    UFModule.PutItemID(DRVOR, "ENDE_F", "")
                    UFModule.PutItemID(DRVOR, "ENDE_E", "")
                    UFModule.PutItemID(DRVOR, "ENDE_N", "")
                    UFModule.PutItemID(DRVOR, "ENDE_M", "")
                    UFModule.PutItemID(DRVOR, "ENDE_B", "")
                    UFModule.PutItemID(DRVOR, "ENDE_P", "")
                    UFModule.PutItemID(DRVOR, "ENDE_G", "")
                    UFModule.PutItemID(DRVOR, "ENDE_A", "")
                    NEWROW.Item("DRVOR") = DRVOR
                    NEWROW.Item("PROGRAMM") = Me.Name
                    NEWROW.Item("BENUTZER") = "KAL250_END"
                    dtKAVOR.Rows.Add(NEWROW)
                    ' After this Update the inserted row is accepted into the table, so the later
                    ' change to row 0 goes out as an UPDATE and not as a second INSERT.
                    daKAVOR.Update(dtKAVOR)
                Else
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                End If
                ' In both branches DRVOR is read again from row 0 here, so whatever the If/Else
                ' assigned to it is replaced by the stored value.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                Dim KAVOR_ROW As DataRow = dtKAVOR.Rows(0)
                ' Same mapping as for the opening text, but with ENDE_ keys, e.g. DD_ART 'A'
                ' stores H_ENDE.Rtf under ENDE_A.
                If DD_ART.Value = "F" Then
                    UFModule.PutItemID(DRVOR, "ENDE_F", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "E" Then
                    UFModule.PutItemID(DRVOR, "ENDE_E", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "N" Then
                    UFModule.PutItemID(DRVOR, "ENDE_N", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "M" Then
                    UFModule.PutItemID(DRVOR, "ENDE_M", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "B" Then
                    UFModule.PutItemID(DRVOR, "ENDE_B", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "P" Then
                    UFModule.PutItemID(DRVOR, "ENDE_P", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "G" Then
                    UFModule.PutItemID(DRVOR, "ENDE_G", H_ENDE.Rtf)
                ElseIf DD_ART.Value = "A" Then
                    UFModule.PutItemID(DRVOR, "ENDE_A", H_ENDE.Rtf)
                End If
                KAVOR_ROW.Item("DRVOR") = DRVOR
                KAVOR_ROW.Item("PROGRAMM") = Me.Name
                KAVOR_ROW.Item("BENUTZER") = "KAL250_END"
                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                Dim E As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                SQLCOMM?.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Saves the form settings for the logged-in user (AppVar.BENUTZER) and the project's address
    ''' and ELO values, then calls L_SETZE_ATX. Each database block exits the method on error. A
    ''' failure in the settings block therefore skips the project block and the text save, and a
    ''' failure in the project block skips the text save.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim SQLCOMM As New Odbc.OdbcCommand
        SQLCOMM.Parameters.Clear()
        Try
            SQLCOMM.Connection = cnnPGMKAIBS
            SQLCOMM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SQLCOMM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            SQLCOMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            SQLCOMM.CommandType = CommandType.Text
            daKAVOR.SelectCommand = SQLCOMM
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim KAVOR_CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVOR_CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVOR_CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVOR_CB.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' No row is created for a user who has none: without a KAVOR row for this form and
            ' user, Rows(0) throws and the catch exits before anything is saved.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim KAVOR_ROW As DataRow = dtKAVOR.Rows(0)
            UFModule.PutItemID(DRVOR, "X_POS", Me.Location.X)
            UFModule.PutItemID(DRVOR, "Y_POS", Me.Location.Y)
            ' Each flag is stored as 'T' or 'F'. The stored key is not always the control name:
            ' tsm_BILI is saved as BILI, tsm_BA_AG as BA_AG, CB_EM as MAIL, CB_ABSEITE as
            ' Mit_ABSEIZ and tsm_ENDE as CB_ENDE, so the key string written here, not the control,
            ' is what identifies the entry.
            If tsm_CENTER.Checked = True Then
                UFModule.PutItemID(DRVOR, "ZENTRIERT", "T")
            Else
                UFModule.PutItemID(DRVOR, "ZENTRIERT", "F")
            End If
            UFModule.PutItemID(DRVOR, "PfadnameMail", PfadnameMail)
            UFModule.PutItemID(DRVOR, "PfadnameAnhang", PfadnameAnhang)
            UFModule.PutItemID(DRVOR, "Vorlage", DD_DV.Value)
            UFModule.PutItemID(DRVOR, "Art", DD_ART.Value)
            UFModule.PutItemID(DRVOR, "UZEI", H_UZEI1.Value)
            UFModule.PutItemID(DRVOR, "DD_DRU", DD_DRU.Text)
            UFModule.PutItemID(DRVOR, "tst_Textposition", tst_Textposition.Text)
            ' The free text is stored per type under TEXT_ plus the DD_ART letter, like the
            ' opening and closing texts. Type G also stores the selected template as
            ' DRUCKVORLAGE_G, in addition to the general Vorlage entry written above.
            If DD_ART.Value = "F" Then
                UFModule.PutItemID(DRVOR, "TEXT_F", H_TEXT.Value)
            ElseIf DD_ART.Value = "E" Then
                UFModule.PutItemID(DRVOR, "TEXT_E", H_TEXT.Value)
            ElseIf DD_ART.Value = "N" Then
                UFModule.PutItemID(DRVOR, "TEXT_N", H_TEXT.Value)
            ElseIf DD_ART.Value = "M" Then
                UFModule.PutItemID(DRVOR, "TEXT_M", H_TEXT.Value)
            ElseIf DD_ART.Value = "B" Then
                UFModule.PutItemID(DRVOR, "TEXT_B", H_TEXT.Value)
            ElseIf DD_ART.Value = "P" Then
                UFModule.PutItemID(DRVOR, "TEXT_P", H_TEXT.Value)
            ElseIf DD_ART.Value = "G" Then
                UFModule.PutItemID(DRVOR, "TEXT_G", H_TEXT.Value)
                UFModule.PutItemID(DRVOR, "DRUCKVORLAGE_G", DD_DV.Value)
            ElseIf DD_ART.Value = "A" Then
                UFModule.PutItemID(DRVOR, "TEXT_A", H_TEXT.Value)
            End If
            If tsm_SCHRIST.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_WIF_ART.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_ART", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_ART", "F")
            End If
            If tsm_WIF_PAU.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_PAU", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_PAU", "F")
            End If
            If tsm_WIF_MIL.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_MIL", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_MIL", "F")
            End If
            If tsm_WIF_DAT.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_DAT", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_DAT", "F")
            End If
            If tsm_WIF_FAK.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_FAK", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_FAK", "F")
            End If
            If tsm_WIF_UNZ.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_UNZ", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_UNZ", "F")
            End If
            If tsm_WIF_SEI.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_SEI", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_SEI", "F")
            End If
            If tsm_WIF_MBA.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WIF_MBA", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WIF_MBA", "F")
            End If
            If tsm_WARNEN_01.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WARNEN_01", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WARNEN_01", "F")
            End If
            If tsm_WARNEN_02.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_WARNEN_02", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_WARNEN_02", "F")
            End If
            If tsm_EP0.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_EP0", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_EP0", "F")
            End If
            If tsm_LV0.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_LV0", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_LV0", "F")
            End If
            If tsm_DRUNA.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_DRUNA", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_DRUNA", "F")
            End If
            If tsm_DA84.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_DA84", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_DA84", "F")
            End If
            If tsm_BILI.Checked = True Then
                UFModule.PutItemID(DRVOR, "BILI", "T")
            Else
                UFModule.PutItemID(DRVOR, "BILI", "F")
            End If
            If tsm_BA_AG.Checked = True Then
                UFModule.PutItemID(DRVOR, "BA_AG", "T")
            Else
                UFModule.PutItemID(DRVOR, "BA_AG", "F")
            End If
            If CB_EM.Checked = True Then
                UFModule.PutItemID(DRVOR, "MAIL", "T")
            Else
                UFModule.PutItemID(DRVOR, "MAIL", "F")
            End If
            If CB_ABSEITE.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_ABSEIZ", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_ABSEIZ", "F")
            End If
            ' Only the first matching branch applies. When tsm_HSTU is checked, only NeueSeite is
            ' written and Mit_SWJ keeps the value already in the string; with tsm_JSTU checked the
            ' result is Mit_SWJ 'T' and NeueSeite 'F', and with neither checked both are 'F'.
            If tsm_HSTU.Checked = True Then
                UFModule.PutItemID(DRVOR, "NeueSeite", "T")
            ElseIf tsm_JSTU.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_SWJ", "T")
                UFModule.PutItemID(DRVOR, "NeueSeite", "F")
            Else
                UFModule.PutItemID(DRVOR, "NeueSeite", "F")
                UFModule.PutItemID(DRVOR, "Mit_SWJ", "F")
            End If
            ' The output mode is a single letter taken from the first checked option in the order
            ' PDF (P), VOR (V), DRD (D), DRW (W), EXL (E). If none is checked, AUSGABE is not
            ' written and keeps its previous value.
            If CB_PDF.Checked = True Then
                UFModule.PutItemID(DRVOR, "AUSGABE", "P")
            ElseIf CB_VOR.Checked = True Then
                UFModule.PutItemID(DRVOR, "AUSGABE", "V")
            ElseIf CB_DRD.Checked = True Then
                UFModule.PutItemID(DRVOR, "AUSGABE", "D")
            ElseIf CB_DRW.Checked = True Then
                UFModule.PutItemID(DRVOR, "AUSGABE", "W")
            ElseIf CB_EXL.Checked = True Then
                UFModule.PutItemID(DRVOR, "AUSGABE", "E")
            End If
            If CB_VB.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_VB", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_VB", "F")
            End If
            If CB_ANSCH.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_ANSCH", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_ANSCH", "F")
            End If
            If CB_LT.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_LT", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_LT", "F")
            End If
            If CB_KT.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_KT", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_KT", "F")
            End If
            If CB_EP.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_EP", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_EP", "F")
            End If
            If CB_EPEFB.Checked = True Then
                UFModule.PutItemID(DRVOR, "CB_EPEFB", "T")
            Else
                UFModule.PutItemID(DRVOR, "CB_EPEFB", "F")
            End If
            If tsm_BAUHERR.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_BAUHERR", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_BAUHERR", "F")
            End If
            If CB_BIETER.Checked = True Then
                UFModule.PutItemID(DRVOR, "Mit_BIETER", "T")
            Else
                UFModule.PutItemID(DRVOR, "Mit_BIETER", "F")
            End If
            If tsm_OZANZ.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_OZANZ", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_OZANZ", "F")
            End If
            If tsm_ENDE.Checked = True Then
                UFModule.PutItemID(DRVOR, "CB_ENDE", "T")
            Else
                UFModule.PutItemID(DRVOR, "CB_ENDE", "F")
            End If
            ' tsm_DIV_BF is stored by its Text and not as a 'T'/'F' flag.
            UFModule.PutItemID(DRVOR, "tsm_DIV_BF", tsm_DIV_BF.Text)
            If tsm_GEWERK.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_GEWERK", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_GEWERK", "F")
            End If
            If CB_ELO.Checked = True Then
                UFModule.PutItemID(DRVOR, "CB_ELO", "T")
            Else
                UFModule.PutItemID(DRVOR, "CB_ELO", "F")
            End If
            ' Writing back DRVOR marks row 0 as modified, so the Update below sends it through the
            ' builder's UPDATE command.
            KAVOR_ROW.Item("DRVOR") = DRVOR
            KAVOR_ROW.Item("PROGRAMM") = Me.Name
            KAVOR_ROW.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim E As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            SQLCOMM?.Dispose()
        End Try

        Dim SQLCOMM2 As New Odbc.OdbcCommand
        SQLCOMM2.Parameters.Clear()
        Try
            SQLCOMM2.Connection = cnnPGMKAIBS
            ' The project row is selected by company number, bound as an ODBC Int, and project
            ' number, bound as Char, added in placeholder order.
            SQLCOMM2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            SQLCOMM2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            SQLCOMM2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            SQLCOMM2.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = SQLCOMM2
            ' dtKAVOR is cleared and reused, but dtKABPRZ is replaced by a new table here, so
            ' earlier rows and schema are discarded before the fill.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            Dim KABPRZUPD As New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = KABPRZUPD.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = KABPRZUPD.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = KABPRZUPD.GetDeleteCommand(True)


            ' Only row 0 is written, so if the select matches several rows the others stay as they
            ' were. With no row, Rows(0) throws, the catch exits and L_SETZE_ATX is never reached.
            Dim DATEN As String = dtKABPRZ.Rows(0).Item("DATEN")
            ' The BAUHERR and PLANER values are stored under keys ending in _250. The ELO entries
            ' come from the class fields ELO_KUBEZ1 and ELO_ID and not from controls.
            UFModule.PutItemID(DATEN, "ANSCHRIFT_AG_250", BAUHERR.Value)
            UFModule.PutItemID(DATEN, "ANSCHRIFT_PL_250", PLANER.Value)
            UFModule.PutItemID(DATEN, "ELO_KUBEZ1", ELO_KUBEZ1)
            UFModule.PutItemID(DATEN, "ELO_ID", ELO_ID)
            dtKABPRZ.Rows(0).Item("DATEN") = DATEN
            dtKABPRZ.Rows(0).Item("FIRMA") = PR_FIRMA
            dtKABPRZ.Rows(0).Item("PROJEKT") = PROJEKT_NR


            daKABPRZ.Update(dtKABPRZ)
        Catch ex As Exception
            Dim E As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            SQLCOMM2?.Dispose()
        End Try

        ' The text save runs last, and only when both database blocks above have completed without
        ' an exception.
        L_SETZE_ATX()
    End Sub

End Class
