' Rebuilds stored position data for a project from archived record strings and saves it through
' data adapters. Each method takes one record string and reads its fields by name with
' GL.UFModule.GetItemID. It then fills a new row for dtKABPOS or dtOKABPOS, taking the firm from
' FA_NEU and the project from the record unless PR_NEU is set. When Projekt_überschreiben is true,
' the stored row with the same FIRMA, PROJEKT and OZ is deleted over cnnPGMKAIBS before the new
' row is added to the form-level table and sent by the adapter's Update. A row whose save fails is
' removed from the table again, and both methods return at once when CB_POS is false.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports combit.Reporting
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds one KABPOS row from the record string _satz and saves it. akt_pr is not declared in
    ''' this method, so the project chosen here stays in that variable after the call returns.
    ''' </summary>
    Private Sub L_REARCHIV_KABPOS(_satz As String)

        If CB_POS = False Then
            Exit Sub
        End If

        ' DoEvents lets the form handle pending messages, such as repaints, before each record is
        ' processed, so the window keeps responding during a long run.
        System.Windows.Forms.Application.DoEvents()
        Try
            Dim Text As String
            Dim Datum As String
            ' The project from the record is used only when PR_NEU is empty. A non-empty PR_NEU
            ' sends every position to that project instead, so the record's PROJEKT is then
            ' ignored.
            akt_pr = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim
            If PR_NEU = "" Then
            Else
                akt_pr = PR_NEU
            End If
            ' L_MUSTER receives the project after the PR_NEU override, not the value read from the
            ' record.
            L_MUSTER(akt_pr)
            Dim drKABPOS As DataRow = dtKABPOS.NewRow
            drKABPOS.Item("FIRMA") = FA_NEU
            drKABPOS.Item("PROJEKT") = akt_pr
            ' OZ is not trimmed, unlike most text fields, so blanks around it in the record stay
            ' part of the key used by the delete below and of the saved row.
            drKABPOS.Item("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))

            ' The stored row with the same FIRMA, PROJEKT and OZ is deleted first, straight over
            ' cnnPGMKAIBS and outside the adapter, so the row built here takes its place. Any
            ' error from the delete is swallowed, and the row is still built and saved afterwards.
            If Projekt_überschreiben = True Then
                Using cmdUPDATEKABPOS As New OdbcCommand
                    Try
                        cmdUPDATEKABPOS.Connection = cnnPGMKAIBS
                        cmdUPDATEKABPOS.Parameters.Clear()
                        cmdUPDATEKABPOS.CommandText = "DELETE KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        ' ODBC binds parameters by position to the ? markers, so the order in
                        ' which they are added must match the order of FIRMA, PROJEKT and OZ in
                        ' the statement; the names are not used for matching.
                        cmdUPDATEKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        cmdUPDATEKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = drKABPOS.Item("PROJEKT")
                        cmdUPDATEKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = drKABPOS.Item("OZ")
                        cmdUPDATEKABPOS.CommandType = CommandType.Text
                        cmdUPDATEKABPOS.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            ' A flag counts as true only when its trimmed text equals "True" or "T". Anything
            ' else, such as "1" or an empty field, stores the value GL.GLModule.iBSDBBool gives
            ' for False.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_STUFE")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_STUFE")).Trim = "T" Then
                drKABPOS.Item("KZ_STUFE") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_STUFE") = GL.GLModule.iBSDBBool(False)
            End If
            drKABPOS.Item("STLB_AUS") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_AUS")).Trim
            drKABPOS.Item("STLB_T1") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_T1")).Trim
            drKABPOS.Item("STLB_T2") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_T2")).Trim
            drKABPOS.Item("STLB_T3") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_T3")).Trim
            drKABPOS.Item("STLB_T4") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_T4")).Trim
            drKABPOS.Item("STLB_T5") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STLB_T5")).Trim
            drKABPOS.Item("DRUCK_OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DRUCK_OZ")).Trim
            ' Pipe characters in the record mark line breaks and become CRLF, each adding one
            ' character, so "a|b" becomes four characters. TEXT is then cut to its first 254
            ' characters, while the local Text keeps the full length for the report entry further
            ' down.
            Text = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "TEXT")).Trim.Replace("|", vbCrLf)
            If Text.Length > 254 Then
                drKABPOS.Item("TEXT") = Text.Substring(0, 254)
            Else
                drKABPOS.Item("TEXT") = Text
            End If
            drKABPOS.Item("DIM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DIM")).Trim
            Try
                ' Decimal fields are assigned as strings with each "." replaced by ",", so "12.50"
                ' is assigned as "12,50". They are not trimmed. If the column rejects the value,
                ' the Catch stores "0" instead, so one bad number does not stop the row.
                drKABPOS.Item("LV_MENGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LV_MENGE")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("LV_MENGE") = "0"
            End Try
            Try
                drKABPOS.Item("FA_MENGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FA_MENGE")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("FA_MENGE") = "0"
            End Try
            Try
                drKABPOS.Item("FP_MENGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FP_MENGE")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("FP_MENGE") = "0"
            End Try
            Try
                drKABPOS.Item("SF_MENGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "SF_MENGE")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("SF_MENGE") = "0"
            End Try
            Try
                drKABPOS.Item("VA_MENGE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "VA_MENGE")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("VA_MENGE") = "0"
            End Try
            Try
                drKABPOS.Item("EP_KAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "EP_KAL")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("EP_KAL") = "0"
            End Try
            Try
                drKABPOS.Item("EP_FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "EP_FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("EP_FAK") = "0"
            End Try
            Try
                drKABPOS.Item("EP_ZIEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "EP_ZIEL")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("EP_ZIEL") = "0"
            End Try
            drKABPOS.Item("KZ_ZIEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_ZIEL")).Trim
            Try
                drKABPOS.Item("GP_KAL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GP_KAL")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("GP_KAL") = "0"
            End Try
            Try
                drKABPOS.Item("GP_FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GP_FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("GP_FAK") = "0"
            End Try
            Try
                drKABPOS.Item("PROZENT") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROZENT")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("PROZENT") = "0"
            End Try
            drKABPOS.Item("POSART") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "POSART")).Trim
            drKABPOS.Item("GRUPPE") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GRUPPE")).Trim
            drKABPOS.Item("GEWERK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GEWERK")).Trim
            drKABPOS.Item("FORMEL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "FORMEL")).Trim
            ' NEUE_SEITE and the flags after it follow the same "True"/"T" rule as KZ_STUFE.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NEUE_SEITE")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "NEUE_SEITE")).Trim = "T" Then
                drKABPOS.Item("NEUE_SEITE") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("NEUE_SEITE") = GL.GLModule.iBSDBBool(False)
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MW_AUS")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "MW_AUS")).Trim = "T" Then
                drKABPOS.Item("MW_AUS") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("MW_AUS") = GL.GLModule.iBSDBBool(False)
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_FERTIG")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_FERTIG")).Trim = "T" Then
                drKABPOS.Item("KZ_FERTIG") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_FERTIG") = GL.GLModule.iBSDBBool(False)
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_FRMEN")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_FRMEN")).Trim = "T" Then
                drKABPOS.Item("KZ_FRMEN") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_FRMEN") = GL.GLModule.iBSDBBool(False)
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_ZUSCHLAG")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_ZUSCHLAG")).Trim = "T" Then
                drKABPOS.Item("KZ_ZUSCHLAG") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_ZUSCHLAG") = GL.GLModule.iBSDBBool(False)
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_WIEVOR")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_WIEVOR")).Trim = "T" Then
                drKABPOS.Item("KZ_WIEVOR") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_WIEVOR") = GL.GLModule.iBSDBBool(False)
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_KAL")).Trim = "True" Or GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_KAL")).Trim = "T" Then
                drKABPOS.Item("KZ_KAL") = GL.GLModule.iBSDBBool(True)
            Else
                drKABPOS.Item("KZ_KAL") = GL.GLModule.iBSDBBool(False)
            End If

            ' Integer fields go through GL.GLModule.iBSInt and have no Try of their own. An
            ' exception here skips to the outer Catch, before Rows.Add, so that position is not
            ' added or saved at all.
            drKABPOS.Item("AUS_NR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "AUS_NR"))
            drKABPOS.Item("KZ_ZUORD") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "KZ_ZUORD")).Trim
            drKABPOS.Item("ARGE_NR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "ARGE_NR"))
            Try
                drKABPOS.Item("ARGE_EP") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ARGE_EP")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("ARGE_EP") = "0"
            End Try
            Try
                drKABPOS.Item("ARGE_RAB") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "ARGE_RAB")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("ARGE_RAB") = "0"
            End Try
            Try
                drKABPOS.Item("STD_VOR") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_VOR")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("STD_VOR") = "0"
            End Try
            Try
                drKABPOS.Item("STD_IST") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "STD_IST")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("STD_IST") = "0"
            End Try
            drKABPOS.Item("NACH_NR") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "NACH_NR"))
            Try
                drKABPOS.Item("LGK_FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LGK_FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("LGK_FAK") = "0"
            End Try
            Try
                drKABPOS.Item("LGK_FAK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LGK_FAK")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("LGK_FAK") = "0"
            End Try
            drKABPOS.Item("LGK_FILO") = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_satz, "LGK_FILO"))
            Try
                drKABPOS.Item("LGK_AEN") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LGK_AEN")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("LGK_AEN") = "0"
            End Try
            Try
                drKABPOS.Item("SCHUETTELN") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "SCHUETTELN")).Replace(".", ",")
            Catch ex As Exception
                drKABPOS.Item("SCHUETTELN") = "0"
            End Try
            drKABPOS.Item("GRAFIK") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "GRAFIK")).Trim
            Try
                ' The value needs at least 8 characters. Characters 7–8, 5–6 and 1–4 are joined
                ' with "/", so "12345678" becomes "78/56/1234". A shorter value makes Substring
                ' throw, and the column is simply left unset.
                Datum = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DAT_ANL"))
                drKABPOS.Item("DAT_ANL") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            Try
                ' DAT_FAK is reordered the same way as DAT_ANL, with the same silent skip on a
                ' short value.
                Datum = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DAT_FAK"))
                drKABPOS.Item("DAT_FAK") = Datum.Substring(6, 2) & "/" & Datum.Substring(4, 2) & "/" & Datum.Substring(0, 4)
            Catch ex As Exception

            End Try
            drKABPOS.Item("USER_ANL") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "USER_ANL")).Trim
            ' LANG gets the same pipe-to-CRLF conversion as TEXT but has no length cap here.
            drKABPOS.Item("LANG") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "LANG")).Trim.Replace("|", vbCrLf)
            Try
                ' RTF_LANG bypasses iBSStr and Trim, so only its pipes are converted. Any error
                ' while reading or assigning it leaves the column unset without a message.
                drKABPOS.Item("RTF_LANG") = GL.UFModule.GetItemID(_satz, "RTF_LANG").Replace("|", vbCrLf)
            Catch ex As Exception

            End Try
            ' The adapter only inserts rows that are already in the table. A row whose insert
            ' fails is taken out of the table again after the save below.
            dtKABPOS.Rows.Add(drKABPOS)

            ' ToLower makes the marker search ignore case. When the marker is found, the status
            ' line gets an extra suffix. Refresh repaints the form so the new status text shows
            ' while the loop is still running.
            If drKABPOS.Item("TEXT").ToString.ToLower.IndexOf("ffffffffff") >= 0 Then
                MyBase.iBS_SetStatusText("Rearchivierung Positionen aktiv..." & drKABPOS.Item("OZ") & " -->Bilddatei!")
                Refresh()
            Else
                MyBase.iBS_SetStatusText("Rearchivierung Positionen aktiv..." & drKABPOS.Item("OZ"))
                Refresh()
            End If
            Try
                ' Update sends every pending change in dtKABPOS. After a successful save the
                ' adapter accepts the row's changes, so the row stays in the table but is not sent
                ' again by later calls.
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                ' A report entry is written, and AnzahlHinweise counted, only when this key check
                ' holds. Other failed saves are handed to GL.Fehlermeldung.
                If drKABPOS.Item("PROJEKT") = Nothing Or drKABPOS.Item("OZ") = Nothing Or drKABPOS.Item("FIRMA") = Nothing Then
                    drPROTO = dtPROTO.NewRow
                    ' The entry combines OZ, LV_MENGE and DIM from the row with the untruncated
                    ' local Text, not the 254-character TEXT column.
                    drPROTO.Item("TEXT") = "In der Position '" & drKABPOS.Item("OZ") & "' fehlt die Projektnummer und/oder Positionsnummer!-->Menge=" & drKABPOS.Item("LV_MENGE") & "-->ME=" & drKABPOS.Item("DIM") & "-->" & Text
                    dtPROTO.Rows.Add(drPROTO)

                    Me.AnzahlHinweise = Me.AnzahlHinweise + 1
                Else
                    Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                End If
                ' The failed row is taken out of the table so later saves do not send it again.
                dtKABPOS.Rows.Remove(drKABPOS)

            End Try
        Catch ex As Exception
            ' Errors raised while the row is being filled arrive here before Rows.Add has run, so
            ' there is nothing to take out of the table.
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Applies the same pattern to OKABPOS, copying only SEGM and DATA after the key. Here akt_pr
    ''' is a local variable, so it does not change the value L_REARCHIV_KABPOS leaves behind. This
    ''' method has no DoEvents call and sets no status text.
    ''' </summary>
    Private Sub L_REARCHIV_OKABPOS(_satz As String)

        If CB_POS = False Then
            Exit Sub
        End If

        Try
            Dim akt_pr As String
            akt_pr = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "PROJEKT")).Trim
            If PR_NEU = "" Then
            Else
                akt_pr = PR_NEU
            End If
            L_MUSTER(akt_pr)
            Dim drOKABPOS As DataRow = dtOKABPOS.NewRow
            drOKABPOS.Item("FIRMA") = FA_NEU
            drOKABPOS.Item("PROJEKT") = akt_pr
            ' As in KABPOS, OZ is kept untrimmed, and that exact text is used both for the delete
            ' and in the saved row.
            drOKABPOS.Item("OZ") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "OZ"))

            ' The existing OKABPOS row with the same key is deleted first, and errors from the
            ' delete are swallowed. The delete takes the project from akt_pr directly rather than
            ' from the row.
            If Projekt_überschreiben = True Then
                Using cmdUPDATEOKABPOS As New OdbcCommand
                    Try
                        cmdUPDATEOKABPOS.Connection = cnnPGMKAIBS
                        cmdUPDATEOKABPOS.Parameters.Clear()
                        cmdUPDATEOKABPOS.CommandText = "DELETE OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        ' The parameter order must follow the ? markers in the statement, because
                        ' ODBC binds them by position.
                        cmdUPDATEOKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_NEU
                        cmdUPDATEOKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = akt_pr
                        cmdUPDATEOKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = drOKABPOS.Item("OZ")
                        cmdUPDATEOKABPOS.CommandType = CommandType.Text
                        cmdUPDATEOKABPOS.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If

            drOKABPOS.Item("SEGM") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "SEGM")).Trim
            ' DATA is trimmed and its pipes become CRLF. Unlike TEXT in KABPOS, it has no length
            ' cap in this code.
            drOKABPOS.Item("DATA") = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_satz, "DATA")).Trim.Replace("|", vbCrLf)
            dtOKABPOS.Rows.Add(drOKABPOS)

            ' A failed save here adds no report entry and no count. It is handed to
            ' GL.Fehlermeldung and the row is taken out of the table.
            Try
                daOKABPOS.Update(dtOKABPOS)
            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                dtOKABPOS.Rows.Remove(drOKABPOS)
            End Try
        Catch ex As Exception
            ' Errors raised before the save, for example while reading SEGM or DATA, end up here.
            ' The row has not been added yet at that point, so the table stays unchanged.
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally

        End Try
    End Sub

End Class
