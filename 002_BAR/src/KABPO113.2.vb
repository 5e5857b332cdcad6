' Saves the item being edited on this form into the KABPOS table and, if needed, copies sub-items
' from a reference item. L_SPEICHERN first creates and reloads the row when nicht_da_oz is set. It
' then copies the form fields into row 0 of dtKABPOS and calls L_SPEICHERN_NO. Rows with an empty
' H_POS are saved as KZ_STUFE rows; other rows get quantities and prices. For those other rows,
' L_SUMME_PROJEKT runs next, and a pending OZ_REF makes L_KABTL, L_KABEKT and L_KABPOV copy from
' the reference item. The method relies on dtKABPOS row 0 being the current item, on LEPO holding
' its key and on OZ_REF being cleared once a copy ends or is refused.
Imports System.Data.Odbc
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABPO113
    Inherits iBSForm

    ''' <summary>
    ''' Works on the shared table dtKABPOS, the adapter daKABPOS and the key LEPO. It shows every
    ''' question through BAR_Global.ASKText and BAR_Subs.ASK, then reads the answer from
    ''' DollarStatus. Across this method DollarStatus 1 goes with button B0, 2 with B1 and 3 with
    ''' B2. Where the method exits early, the later steps do not run.
    ''' </summary>
    Sub L_SPEICHERN()

        ' LV is passed to KAS113_RSHIFT and then used as the item key OZ. It stays empty unless
        ' the new-row branch or the reference-copy branch fills it.
        Dim LV As String = ""

        ' When nicht_da_oz is set, the item is inserted first, so that the later code always finds
        ' it at dtKABPOS row 0.
        If nicht_da_oz Then
            Dim l_oz As String = ""
            ' Builds the key from the five stage fields, the position field and the index field.
            KAS113.KAS113_RSHIFT(LV, l_oz, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
            Try
                Dim dr7 As DataRow = dtKABPOS.NewRow
                ' KAS113_INIPOS fills the new row before FIRMA, PROJEKT and OZ are set, so the key
                ' values written next override anything it puts there.
                KAS113.KAS113_INIPOS(dr7)
                dr7("FIRMA") = PR_FIRMA
                dr7("PROJEKT") = PROJEKT_NR
                dr7("OZ") = LV
                dtKABPOS.Rows.Add(dr7)
                ' Inserts a blank item under the key built from the stage, position and index
                ' fields. It then reloads so that dtKABPOS holds only this row. LEPO is set only
                ' when the reload succeeds, otherwise it keeps its previous key. On an error the
                ' message is shown and the save stops.
                daKABPOS.Update(dtKABPOS)

                Using cmd6 As New OdbcCommand
                    cmd6.Parameters.Clear()
                    Try
                        With cmd6
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = LV
                            .CommandType = CommandType.Text
                        End With
                        ' The adapter's select is pointed at this single-item query, and dtKABPOS
                        ' is replaced by a new table. After that, Rows(0) in the rest of the
                        ' method is exactly this item.
                        daKABPOS.SelectCommand = cmd6
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        LEPO = LV
                    Catch ex As Exception
                        Throw
                    End Try
                End Using
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim dummytext As String = ""
                Dim dummy As New GL.Fehlermeldung(st, ex, False, dummytext)
                Exit Sub
            End Try
        End If

        ' Deletes the OKABPOS entry under the current key LEPO. The empty Catch swallows any
        ' failure, so the save carries on whether or not the delete ran.
        Using cmdDELKALH As New OdbcCommand
            Try
                With cmdDELKALH
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
            End Try
        End Using

        ' The question appears only when the short text is empty and a long text exists. Answering
        ' OK (status 1) fills the short text from the long text; "Nein" leaves it empty.
        If H_TEXT.Value = "" And H_LANG.Value <> "" Then

            ' ASKText is cleared and then filled with keyed entries: T0 to T5 hold text lines, B0
            ' to B5 hold button captions and BI is set as well. Entries given an empty value are
            ' still written.
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Für die Position wurde kein Kurztext eingegeben!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "Soll ein Teil des Langtextes [max. 255 Stellen] dafür herangezogen werden?")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then
                ' A long text over the size limit is cut to a leading part, and a shorter one is
                ' taken whole.
                If (H_LANG.Value.Length > 255) Then
                    H_TEXT.Value = H_LANG.Value.Substring(0, 254)
                Else
                    H_TEXT.Value = H_LANG.Value
                End If
                ' Line feeds become spaces, so the short text taken from a multi-line long text
                ' stays on one line.
                H_TEXT.Value = H_TEXT.Value.Replace(vbLf, " ")
            End If
        End If

        ' From here on every value goes to dtKABPOS row 0. A table without rows at this point
        ' throws here, outside any Try in this method.
        dtKABPOS.Rows(0).Item("TEXT") = H_TEXT.Value
        dtKABPOS.Rows(0).Item("PROZENT") = PROZENT.Value
        dtKABPOS.Rows(0).Item("DRUCK_OZ") = DRUCK_OZ.Value

        If NEUE_SEITE.Checked Then
            dtKABPOS.Rows(0).Item("NEUE_SEITE") = iBSDBBool(True)
        Else
            dtKABPOS.Rows(0).Item("NEUE_SEITE") = iBSDBBool(False)
        End If

        ' KZLT is stored as the characters "T" or "F", while NEUE_SEITE above goes through
        ' iBSDBBool.
        If CB_KZLT.Checked Then dtKABPOS.Rows(0).Item("KZLT") = "T" Else dtKABPOS.Rows(0).Item("KZLT") = "F"

        ' With RTF active, the formatted content goes to RTF_LANG. Loading it into RichTextBox and
        ' reading Text gives the plain text, which overwrites H_LANG and is stored as LANG. A long
        ' text made only of whitespace is stored as an empty string.
        If BAR_Global.RTF_AKTIV Then
            dtKABPOS.Rows(0).Item("RTF_LANG") = RTF_TEXT.Content
            RichTextBox.Rtf = RTF_TEXT.Content
            H_LANG.Value = RichTextBox.Text
            dtKABPOS.Rows(0).Item("LANG") = H_LANG.Value
            If iBSStr(H_LANG.Value).Trim = "" Then dtKABPOS.Rows(0).Item("LANG") = ""
        Else
            dtKABPOS.Rows(0).Item("LANG") = H_LANG.Value
        End If

        ' The WieVor_ fields take the values just saved; WieVor_LANG holds the RTF content instead
        ' of the plain text when RTF is active.
        WieVor_TEXT = H_TEXT.Value
        WieVor_ME = H_ME.Value
        If BAR_Global.RTF_AKTIV Then
            WieVor_LANG = RTF_TEXT.Content
        Else
            WieVor_LANG = H_LANG.Value
        End If

        ' L_SPEICHERN_NO runs after the shared columns are filled but before the branch-specific
        ' columns and the database write.
        L_SPEICHERN_NO()

        ' An empty position field marks a KZ_STUFE row. These rows get only flags and text, and
        ' they skip the project sum and the reference copy.
        If H_POS.Value = "" Then

            dtKABPOS.Rows(0).Item("KZ_STUFE") = iBSDBBool(True)
            If MW_AUS.Checked Then dtKABPOS.Rows(0).Item("MW_AUS") = iBSDBBool(True) Else dtKABPOS.Rows(0).Item("MW_AUS") = iBSDBBool(False)
            Try
                dtKABPOS.Rows(0).Item("KZ_STUFE") = iBSDBBool(True)
                ' In this branch NEUE_SEITE and the KZ_ flags are set to False, so the checkbox
                ' value written for NEUE_SEITE earlier does not reach the database here.
                dtKABPOS.Rows(0).Item("NEUE_SEITE") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_FRMEN") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_ZUSCHLAG") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_WIEVOR") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_KAL") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_FERTIG") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("KZ_ZUORD") = iBSDBBool(False)
                ' Long text is capped before it is written in this branch.
                If H_LANG.TextLength > 7000 Then
                    H_LANG.Value = H_LANG.Value.Substring(0, 6999)
                End If
                dtKABPOS.Rows(0).Item("LANG") = H_LANG.Value
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                ' If the adapter update fails, a direct UPDATE writes just RTF_LANG and TEXT under
                ' LEPO. The other columns set above are not saved on this path.
                Try
                    Using cmd2 As New OdbcCommand
                        Try
                            With cmd2
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                .CommandText = "UPDATE KABPOS SET RTF_LANG = ?, TEXT = ? " &
                            "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                ' The RTF content is sent as NText. The plain short text goes as
                                ' Text.
                                .Parameters.Add("RTF_LANG", OdbcType.NText).Value = RTF_TEXT.Content
                                .Parameters.Add("TEXT", OdbcType.Text).Value = H_TEXT.Value
                                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex2 As Exception
                            ' When the direct UPDATE also fails, the user is told, and the long
                            ' text is put on the clipboard so the typed content is not lost.
                            BAR_Global.ASKText = ""
                            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Unbekannter Fehler beim Speichern der Position!")
                            UFModule.PutItemID(BAR_Global.ASKText, "T1", "Der Langtext der Position wurde in der Zwischenablage gespeichert.")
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
                            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                            BAR_Global.DollarStatus = 0
                            BAR_Subs.ASK()
                            ' The clipboard gets the RTF content when RTF is active and the plain
                            ' long text otherwise, the same choice as for WieVor_LANG.
                            If BAR_Global.RTF_AKTIV Then
                                Clipboard.SetText(RTF_TEXT.Content)
                            Else
                                Clipboard.SetText(H_LANG.Value)
                            End If
                            Dim st As New StackTrace()
                            Dim dummy As New GL.Fehlermeldung(st, ex2, False, "")
                        End Try
                    End Using
                Catch ex2 As Exception
                    ' This outer handler catches failures that happen outside the inner Try, such
                    ' as those while creating the command.
                    Dim st As New StackTrace()
                    Dim dummytext As String = ""
                    Dim dummy As New GL.Fehlermeldung(st, ex2, False, dummytext)
                End Try

            End Try

        Else

            Try
                ' Item rows are never KZ_STUFE rows, and MW_AUS is always stored as False for
                ' them.
                dtKABPOS.Rows(0).Item("KZ_STUFE") = iBSDBBool(False)
                dtKABPOS.Rows(0).Item("MW_AUS") = iBSDBBool(False)

                dtKABPOS.Rows(0).Item("LV_MENGE") = LV_MENGE.Value

                dtKABPOS.Rows(0).Item("DIM") = H_ME.Text
                ' POSART is the part of the DD_PAneu text before the first "·". For example, a
                ' text of "3·Normal" gives l_pos(0) = "3", which is passed to iBSInt.
                Dim l_pos() As String = DD_PAneu.Text.Split("·")
                dtKABPOS.Rows(0).Item("POSART") = iBSInt(l_pos(0))


                ' A zero VA_MENGE takes LV_MENGE before it is written to the row further down.
                If VA_MENGE.Value = 0 Then VA_MENGE.Value = LV_MENGE.Value

                dtKABPOS.Rows(0).Item("EP_KAL") = EP_KAL.Value

                ' Row 0 still holds the stored EP_ZIEL and EP_FAK, because EP_ZIEL is written only
                ' below. For example, with stored EP_ZIEL 12.50 and EP_FAK 12.50, clearing EP_ZIEL
                ' on the form to 0 brings up this question.
                If iBSDec(EP_ZIEL.Value) = Decimal.Zero And
            iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) <> Decimal.Zero And
            iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) = iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")) Then

                    ASKText = ""
                    UFModule.PutItemID(ASKText, "T0", "Der EP-Faktura wird auf Null gesetzt!")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "Grund: Sie haben den Ziel-EP, der gleich dem EP-Faktura war, auf Null gesetzt.")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")
                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "EP-Faktura nicht ändern")
                    UFModule.PutItemID(ASKText, "B2", "EP-Faktura = EP-Kalkuliert")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")
                    UFModule.PutItemID(ASKText, "BI", "?")


                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Status 1 (OK) sets EP_FAK to zero. Status 3 copies EP_KAL into it. Status 2
                    ' leaves EP_FAK as it is.
                    If BAR_Global.DollarStatus = 1 Then
                        EP_FAK.Value = 0
                    ElseIf BAR_Global.DollarStatus = 3 Then
                        EP_FAK.Value = EP_KAL.Value
                    End If
                End If

                dtKABPOS.Rows(0).Item("EP_ZIEL") = EP_ZIEL.Value
                dtKABPOS.Rows(0).Item("EP_FAK") = EP_FAK.Value
                dtKABPOS.Rows(0).Item("VA_MENGE") = VA_MENGE.Value
                dtKABPOS.Rows(0).Item("NACH_NR") = NACH_NR.Value
                dtKABPOS.Rows(0).Item("GRUPPE") = DD_GR.Value
                ' A group that is empty or blank is stored as "A".
                If iBSStr(dtKABPOS.Rows(0).Item("GRUPPE")).Trim = "" Then dtKABPOS.Rows(0).Item("GRUPPE") = "A"

                dtKABPOS.Rows(0).Item("GEWERK") = DD_GW.Value

                ' SF_MENGE is written only when the menu option is checked; otherwise the column
                ' keeps its loaded value.
                If tsm_SF_MENGE.Checked Then dtKABPOS.Rows(0).Item("SF_MENGE") = SF_MENGE.Value

                If CB_BIE.Checked Then dtKABPOS.Rows(0).Item("KZ_KAL") = iBSDBBool(True) Else dtKABPOS.Rows(0).Item("KZ_KAL") = iBSDBBool(False)
                If CB_EFB.Checked Then dtKABPOS.Rows(0).Item("KZ_WIEVOR") = iBSDBBool(True) Else dtKABPOS.Rows(0).Item("KZ_WIEVOR") = iBSDBBool(False)
                If KZ_ZUSCHLAG.Checked Then dtKABPOS.Rows(0).Item("KZ_ZUSCHLAG") = iBSDBBool(True) Else dtKABPOS.Rows(0).Item("KZ_ZUSCHLAG") = iBSDBBool(False)

                ' KZ_ZIEL is "A" whenever a target unit price is set and an empty string when it
                ' is zero.
                If EP_ZIEL.Value = 0 Then
                    dtKABPOS.Rows(0).Item("KZ_ZIEL") = ""
                Else
                    dtKABPOS.Rows(0).Item("KZ_ZIEL") = "A"
                End If

                If CB_MAS_AUS.Checked Then dtKABPOS.Rows(0).Item("KZ_MAS_AUS") = "T" Else dtKABPOS.Rows(0).Item("KZ_MAS_AUS") = "F"
                ' Each of these two flags sits in its own Try, and errors are ignored, so a
                ' failure on either one does not stop the save.
                Try
                    If CB_ZWISU.Checked Then dtKABPOS.Rows(0).Item("KZ_ZWISU") = "T" Else dtKABPOS.Rows(0).Item("KZ_ZWISU") = "F"
                Catch ex As Exception

                End Try
                Try
                    If CB_ZFREI.Checked Then dtKABPOS.Rows(0).Item("KZ_ZFREI") = "T" Else dtKABPOS.Rows(0).Item("KZ_ZFREI") = "F"
                Catch ex As Exception

                End Try
                dtKABPOS.Rows(0).Item("GRAFIK") = GRAFIK.Value
                dtKABPOS.Rows(0).Item("GRAFIK_GRAD") = GRAFIK_GRAD.Value
                ' GP_KAL is 0 when the active DD_PA row has NEP set. Otherwise it is quantity
                ' times EP_ZIEL, or times EP_KAL when EP_ZIEL is 0, rounded to 2 places away from
                ' zero. For example, EP_KAL 1.005 with LV_MENGE 1 gives 1.01. Any error, such as
                ' having no active row, also gives 0.
                Try
                    If iBSBool(DD_PA.ActiveRow.Cells("NEP").Value) Then
                        dtKABPOS.Rows(0).Item("GP_KAL") = 0
                    Else
                        If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) = 0 Then
                            dtKABPOS.Rows(0).Item("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                        Else
                            dtKABPOS.Rows(0).Item("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                        End If
                    End If
                Catch ex As Exception
                    dtKABPOS.Rows(0).Item("GP_KAL") = 0
                End Try

                Dim L_LENGTH As Integer = 255
                ' Long text longer than L_LENGTH_LT needs OKABPOS_WRITE to return True. In that
                ' case LANG gets the first L_LENGTH_LT - 1 characters followed by L_Warning; for
                ' an 8000-character text that is 7422 characters plus L_Warning. A False result
                ' ends the method before the database write.
                Dim L_LENGTH_LT As Integer = 7423

                Dim L_Warning As String = ""
                If H_LANG.Text.Length > L_LENGTH_LT Then
                    If OKABPOS_WRITE(L_Warning) Then
                        dtKABPOS.Rows(0).Item("LANG") = Mid(H_LANG.Text, 1, L_LENGTH_LT - 1) + L_Warning
                    Else
                        Exit Sub
                    End If
                Else
                    dtKABPOS.Rows(0).Item("LANG") = H_LANG.Text
                End If

                Try
                    ' The fallback below writes the text columns and also LV_MENGE and EP_ZIEL
                    ' under LEPO, but no other columns.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    Try
                        Using cmd2 As New OdbcCommand
                            Try
                                With cmd2
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    .CommandText = "UPDATE KABPOS SET RTF_LANG = ?, TEXT = ?, LV_MENGE = ?, EP_ZIEL = ? " &
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                    .Parameters.Add("RTF_LANG", OdbcType.NText).Value = RTF_TEXT.Content
                                    .Parameters.Add("TEXT", OdbcType.Text).Value = H_TEXT.Value
                                    .Parameters.Add("LV_MENGE", OdbcType.Decimal).Value = LV_MENGE.Value
                                    .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = EP_ZIEL.Value
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                    .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With
                            Catch ex2 As Exception
                                BAR_Global.ASKText = ""
                                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Unbekannter Fehler beim Speichern der Position!")
                                UFModule.PutItemID(BAR_Global.ASKText, "T1", "Der Langtext der Position wurde in der Zwischenablage gespeichert.")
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
                                UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                                BAR_Global.DollarStatus = 0
                                BAR_Subs.ASK()
                                If BAR_Global.RTF_AKTIV Then
                                    Clipboard.SetText(RTF_TEXT.Content)
                                Else
                                    Clipboard.SetText(H_LANG.Value)
                                End If
                                Dim st As New StackTrace()
                                Dim dummy As New GL.Fehlermeldung(st, ex2, False, "")
                            End Try
                        End Using
                    Catch ex2 As Exception
                        Dim st As New StackTrace()
                        Dim dummytext As String = ""
                        Dim dummy As New GL.Fehlermeldung(st, ex2, False, dummytext)
                    End Try
                End Try

            Catch ex As Exception
                ' Any error in this item branch shows the message and exits, so the project sum
                ' and the reference copy are skipped.
                Dim st As New StackTrace()
                Dim dummytext As String = ""
                Dim dummy As New GL.Fehlermeldung(st, ex, False, dummytext)
                Exit Sub
            End Try

            ' The project total is recalculated only after this item row has been written.
            Call L_SUMME_PROJEKT()

            ' With Trace_Ein set, each step adds a row to dtPROTO. On an abort, F8 flashes HotPink
            ' for 500 ms, and Refresh repaints the form before Sleep blocks the UI thread.
            If Trace_Ein Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Trace Start"
                dtPROTO.Rows.Add(drPROTO)
            End If


            ' An empty OZ_REF means no reference copy is pending, and the method ends after the
            ' optional trace.
            If OZ_REF = "" Then
                If Trace_Ein Then
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = "OZ_REF: Keine Position vorhanden "
                    dtPROTO.Rows.Add(drPROTO)

                    F8.BackColor = Color.HotPink
                    Me.Refresh()
                    Threading.Thread.Sleep(500)
                    F8.BackColor = BAR_Global.F8_FARBE_H
                End If
            Else
                ' Splits OZ_REF into its stage, position and index parts. A reference without a
                ' position part ends the method, and OZ_REF is left set.
                KAS113.KAS113_LSHIFT_REF(OZ_REF, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                If REF_POS = "" Then Exit Sub

                If Trace_Ein Then
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = "Referenzposition: " & REF_DROZ
                    dtPROTO.Rows.Add(drPROTO)
                End If

                zprojekt = BAR_Global.PROJEKT_NR
                If Trace_Ein Then
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = "Zielprojekt: " & zprojekt
                    dtPROTO.Rows.Add(drPROTO)
                End If

                Dim nozst As String = ""
                ' The target key is rebuilt here because LV is filled only when the row was newly
                ' created.
                KAS113.KAS113_RSHIFT(LV, nozst, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
                Dim qoz As String = OZ_REF
                Dim zoz As String = LV
                If Trace_Ein Then
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = "Quellposition: " & qoz & " | " & "Zielposition: " & zoz
                    dtPROTO.Rows.Add(drPROTO)
                End If

                ' The source project is PROJEKT_REF unless KopieMerker is set. In that case the
                ' current project is used, and the flag is reset so it applies to one save only.
                Dim qprojekt As String = PROJEKT_REF
                If KopieMerker Then

                    qprojekt = PROJEKT_NR
                    KopieMerker = False
                End If

                ' Clearing OZ_REF on these abort paths stops the next save from trying the same
                ' copy again.
                If zoz = "" Or qoz = "" Then
                    OZ_REF = ""

                    If Trace_Ein Then
                        drPROTO = dtPROTO.NewRow()
                        drPROTO("TEXT") = "Abbruch: Zielposition oder Quellposition ist leer"
                        dtPROTO.Rows.Add(drPROTO)

                        F8.BackColor = Color.HotPink
                        Me.Refresh()
                        Threading.Thread.Sleep(500)
                        F8.BackColor = BAR_Global.F8_FARBE_H
                    End If
                Else
                    ' Copying an item onto itself within the same project is refused.
                    If zoz = qoz And BAR_Global.PROJEKT_NR = qprojekt Then
                        OZ_REF = ""

                        If Trace_Ein Then
                            drPROTO = dtPROTO.NewRow()
                            drPROTO("TEXT") = "Abbruch: Zielposition=Quellposition und Zielprojekt=Quellprojekt"
                            dtPROTO.Rows.Add(drPROTO)
                            F8.BackColor = Color.HotPink
                            Me.Refresh()
                            Threading.Thread.Sleep(500)
                            F8.BackColor = BAR_Global.F8_FARBE_H

                        End If
                    Else

                        If Trace_Ein Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Prüfen, ob in der Zielposition TL vorhanden sind."
                            dtPROTO.Rows.Add(drPROTO)
                        End If
                        ' Looks for existing KABTL rows with NR above 0 on the target. If any are
                        ' found, the user must confirm that they will be deleted. B0 "Abbruch"
                        ' (status 1) ends the method and keeps OZ_REF set.
                        Using cmdt As New OdbcCommand
                            Try
                                cmdt.Parameters.Clear()
                                With cmdt
                                    .Connection = cnnPGMKAIBS
                                    .CommandText = "SELECT OZ FROM " & "KABTL " &
                                "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR > ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                    .Parameters.Add("OZ", OdbcType.Char).Value = zoz
                                    .Parameters.Add("NR", OdbcType.Int).Value = 0
                                    .CommandType = CommandType.Text
                                End With
                                ' daKABTLk and dtKABTLk are reused by both checks, so after the
                                ' second query dtKABTLk holds the source rows.
                                daKABTLk.SelectCommand = cmdt
                                dtKABTLk = New DataTable
                                daKABTLk.Fill(dtKABTLk)
                                If dtKABTLk.Rows.Count > 0 Then

                                    BAR_Global.ASKText = ""
                                    UFModule.PutItemID(BAR_Global.ASKText, "T0", "Kopieren aus dem Referenzprojekt '" & qprojekt & "' ist aktiviert!")
                                    UFModule.PutItemID(BAR_Global.ASKText, "T1", "(In der Zielposition werden die vorhandenen '" & dtKABTLk.Rows.Count & "' Teilleistungen gelöscht!)")
                                    UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "T3", "Zielposition:" & zoz)
                                    UFModule.PutItemID(BAR_Global.ASKText, "T4", "Quellposition: " & qoz)
                                    UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B1", "OK")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                                    UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    If BAR_Global.DollarStatus = 1 Then
                                        Exit Sub

                                    End If

                                End If

                            Catch ex As Exception
                                If Trace_Ein Then
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO("TEXT") = "Exception beim Prüfen, ob in der Zielposition TL vorhanden sind."
                                    dtPROTO.Rows.Add(drPROTO)
                                    F8.BackColor = Color.HotPink
                                    Me.Refresh()
                                    Threading.Thread.Sleep(500)
                                    F8.BackColor = BAR_Global.F8_FARBE_H
                                End If

                                Exit Sub

                            End Try
                        End Using

                        If Trace_Ein Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Prüfen, ob in der Quellposition TL vorhanden sind."
                            dtPROTO.Rows.Add(drPROTO)
                        End If
                        Using cmdt As New OdbcCommand
                            Try
                                cmdt.Parameters.Clear()
                                With cmdt
                                    .Connection = cnnPGMKAIBS
                                    .CommandText = "SELECT OZ FROM " & "KABTL " &
                                "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR > ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = qprojekt
                                    .Parameters.Add("OZ", OdbcType.Char).Value = qoz
                                    .Parameters.Add("NR", OdbcType.Int).Value = 0
                                    .CommandType = CommandType.Text
                                End With
                                daKABTLk.SelectCommand = cmdt
                                dtKABTLk = New DataTable
                                daKABTLk.Fill(dtKABTLk)
                                ' A source with no KABTL rows ends the method without copying.
                                ' OZ_REF stays set on this path, as it does after an error in
                                ' either check.
                                If dtKABTLk.Rows.Count = 0 Then
                                    If Trace_Ein Then
                                        drPROTO = dtPROTO.NewRow
                                        drPROTO("TEXT") = "In der Quellposition sind keine TL vorhanden."
                                        dtPROTO.Rows.Add(drPROTO)
                                    End If

                                    Exit Sub
                                End If

                            Catch ex As Exception
                                If Trace_Ein Then
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO("TEXT") = "Exception beim Prüfen, ob in der Quellposition TL vorhanden sind."
                                    dtPROTO.Rows.Add(drPROTO)
                                    F8.BackColor = Color.HotPink
                                    Me.Refresh()
                                    Threading.Thread.Sleep(500)
                                    F8.BackColor = BAR_Global.F8_FARBE_H
                                End If

                                Exit Sub

                            End Try
                        End Using

                        If Trace_Ein Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Kopieren der TL.."
                            dtPROTO.Rows.Add(drPROTO)
                        End If
                        ' F8 turns green while the copy runs and gets its normal color back after
                        ' L_KABEKT.
                        F8.BackColor = Color.Green
                        Me.Refresh()
                        Threading.Thread.Sleep(100)

                        ' The three copy steps run in this order. Each gets the target key, the
                        ' source project and the source key.
                        L_KABTL(zoz, qprojekt, qoz)
                        L_KABEKT(zoz, qprojekt, qoz)
                        F8.BackColor = BAR_Global.F8_FARBE_H

                        L_KABPOV(zoz, qprojekt, qoz)

                        ' OZ_REF is cleared only after a completed copy, so that later saves do
                        ' not copy again.
                        OZ_REF = ""
                    End If
                End If

            End If
        End If


    End Sub
End Class
