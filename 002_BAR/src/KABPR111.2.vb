' Saves the project header that is open in the form, then brings the on-screen grids in line with
' it. The KABPRO row for PR_FIRMA and H_NUMMER is loaded, overwritten from the form controls and
' written back, with KDNR optionally filled from a FIPERS lookup. The KABPRZ row for the same
' project is then created or updated. Last come L_ANZ_PRO, an update of the active STANZ or PRANZ
' row, and a rewrite of the matching PRO cell in PVANZ. Any failed load or update ends the save
' after showing a Fehlermeldung, so the later steps are skipped.
Imports System.IO.File
Imports GL
Imports Infragistics.Win


Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in a fixed order: KABPRO first, then KABPRZ, then the grids. An early Exit Sub
    ''' therefore leaves KABPRZ and the grids untouched.
    ''' </summary>
    Private Sub L_SPEICHERN_PRO() ' Speichern in KABPRO und KABPRZ und anpassen PRO-Spalte im PVANZ-Grid für den Fall eines Baukostendurchspiels

        ' dbcmd0 becomes daKABPRO's SelectCommand. It is disposed only in the Finally of the
        ' second Try block, after the update.
        Dim dbcmd0 As New Odbc.OdbcCommand
        dbcmd0.Parameters.Clear()
        Try
            dbcmd0.Connection = cnnPGMKAIBS
            dbcmd0.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            dbcmd0.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            dbcmd0.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            dbcmd0.CommandType = CommandType.Text
            daKABPRO.SelectCommand = dbcmd0
            dtKABPRO = New DataTable
            ' Only row 0 is used below. If no project matches, the first Rows(0) access throws,
            ' and the outer Catch reports it and exits.
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally

        End Try

        ' An empty owner text also clears its address number, so BAUHERR1 is saved as iBSInt of an
        ' empty value further down. PLANUNG clears BAUHERR2 and H_BIETER clears BIETER in the same
        ' way.
        If BAUHERR.Value = "" Then BAUHERR1.Value = ""
        If PLANUNG.Value = "" Then BAUHERR2.Value = ""
        If H_BIETER.Value = "" Then BIETER.Value = ""


        Try
            dtKABPRO.Rows(0)("KUBEZ1") = KUBEZ1.Value
            dtKABPRO.Rows(0)("KUBEZ2") = KUBEZ2.Value
            dtKABPRO.Rows(0)("KUBEZ3") = KUBEZ3.Value
            dtKABPRO.Rows(0)("KUERZEL") = KUERZEL.Value
            dtKABPRO.Rows(0)("UPROVON") = UPROVON.Value
            dtKABPRO.Rows(0)("KALKULATOR") = KALKULATOR.Value
            dtKABPRO.Rows(0)("BAUFUEHRER") = BAULEITER.Value
            Try
                ' A date equal to CDate("#12:00:00 AM#") is stored as NULL. If conversion throws,
                ' the SUBMISSION column keeps its loaded value.
                If iBSDate(SUBMISSION.Value) = CDate("#12:00:00 AM#") Then
                    dtKABPRO.Rows(0)("SUBMISSION") = DBNull.Value
                Else
                    dtKABPRO.Rows(0)("SUBMISSION") = iBSDate(SUBMISSION.Value)
                End If
            Catch ex As Exception

            End Try
            ' An empty time is replaced by the current moment before saving, so the control also
            ' shows that value afterwards.
            If UHRZEIT.Value = Nothing Then UHRZEIT.Value = Date.Now
            Try
                dtKABPRO.Rows(0)("UHRZEIT") = iBSDate(UHRZEIT.Value)
            Catch ex As Exception

            End Try
            dtKABPRO.Rows(0)("REFERENZ") = REFERENZ.Value
            dtKABPRO.Rows(0)("GRUPPE") = GRUPPE.Value
            Try
                dtKABPRO.Rows(0)("ANGEBOTSART") = DD_ART.Value
            Catch ex As Exception
                dtKABPRO.Rows(0)("ANGEBOTSART") = ""
            End Try
            Try
                ' Only the first character of the status text is stored. A null or empty dropdown
                ' throws here and stores "".
                dtKABPRO.Rows(0)("STATUS") = DD_STATUS.Value.substring(0, 1)
            Catch ex As Exception
                dtKABPRO.Rows(0)("STATUS") = ""
            End Try

            dtKABPRO.Rows(0)("TEXT") = H_TEXT.Value
            dtKABPRO.Rows(0)("AD_TEXT1") = AD_TEXT1.Value
            dtKABPRO.Rows(0)("AD_TEXT2") = AD_TEXT2.Value
            dtKABPRO.Rows(0)("AD_TEXT3") = AD_TEXT3.Value
            Dim strtext As String = ""
            Dim PKT As String()
            If BAUHERR.Value = "" Then
                dtKABPRO.Rows(0)("BAUHERR") = ""
            Else
                strtext = CStr(BAUHERR.Value)
                ' The text is cut at the first middle dot (ChrW(183)) and only the part before it
                ' is saved. For "Meyer·Bonn" that stores "Meyer"; text without a dot is stored
                ' whole.
                PKT = strtext.Split(ChrW(183))
                dtKABPRO.Rows(0)("BAUHERR") = PKT(0)

            End If
            If PLANUNG.Value = "" Then
                dtKABPRO.Rows(0)("PLANER") = ""
            Else
                strtext = CStr(PLANUNG.Value)
                PKT = strtext.Split(ChrW(183))
                dtKABPRO.Rows(0)("PLANER") = PKT(0)

            End If

            dtKABPRO.Rows(0)("BAUHERR1") = iBSInt(BAUHERR1.Value)
            dtKABPRO.Rows(0)("BAUHERR2") = iBSInt(BAUHERR2.Value)
            dtKABPRO.Rows(0)("BIETER") = iBSInt(BIETER.Value)
            If CB_KZ_LI.Checked = True Then
                dtKABPRO.Rows(0)("KZ_RE_LI") = "L"
            Else
                If CB_KZ_RE.Checked = True Then
                    dtKABPRO.Rows(0)("KZ_RE_LI") = "R"
                Else
                    dtKABPRO.Rows(0)("KZ_RE_LI") = "I"
                End If
            End If
            dtKABPRO.Rows(0)("BRIEFBOGEN") = BRIEFBOGEN.Value
            If CB_LOESCHSPERRE.Checked = True Then
                dtKABPRO.Rows(0)("LOESCHSPERRE") = "T"
            Else
                dtKABPRO.Rows(0)("LOESCHSPERRE") = "F"
            End If

            dtKABPRO.Rows(0)("USTNR") = iBSInt(DD_UST.Value)

            Try
                ' KDNR is looked up only when an owner address number is set. The query uses
                ' AppVar.FIRMA, not PR_FIRMA, and KTOA "D".
                If iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) > 0 Then
                    Dim dbcmd1 As New Odbc.OdbcCommand
                    dbcmd1.Parameters.Clear()
                    Try
                        dbcmd1.Connection = cnnPGMDBIBS
                        dbcmd1.CommandText = "SELECT * FROM FIPERS WHERE KTOA = ? AND FIRMA = ? AND IDENT_ADRESSE = ?"
                        dbcmd1.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                        dbcmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                        dbcmd1.Parameters.Add("IDENT_ADRESSE", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
                        dbcmd1.CommandType = CommandType.Text
                        daFIPERS.SelectCommand = dbcmd1
                        dtFIPERS = New DataTable
                        dtFIPERS.Clear()
                        daFIPERS.Fill(dtFIPERS)
                        ' KDNR is set only on exactly one match. With no match or several matches,
                        ' and on any lookup error, KDNR keeps its loaded value.
                        If dtFIPERS.Rows.Count = 1 Then dtKABPRO.Rows(0)("KDNR") = dtFIPERS.Rows(0)("KTO")
                    Catch ex As Exception

                    Finally
                        If dbcmd1 IsNot Nothing Then dbcmd1.Dispose()
                    End Try
                End If
            Catch ex As Exception

            End Try


            Try
                ' Writes back through daKABPRO, so the adapter must already have commands that can
                ' save the changed row.
                daKABPRO.Update(dtKABPRO)
            Catch ex As Exception
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If dbcmd0 IsNot Nothing Then dbcmd0.Dispose()
        End Try

        Dim dbcmd As New Odbc.OdbcCommand
        dbcmd.Parameters.Clear()

        Dim newrow As DataRow
        Try
            dbcmd.Connection = cnnPGMKAIBS
            dbcmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            dbcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            dbcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            dbcmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = dbcmd
            dtKABPRZ = New DataTable
            ' The result of this Fill is discarded. The If below fills again and branches on the
            ' count that second Fill returns.
            daKABPRZ.Fill(dtKABPRZ)
            'ab hier Daten anpassen
            If CInt(daKABPRZ.Fill(dtKABPRZ)) = 0 Then
                ' No KABPRZ row exists yet, so one is created. Its DATEN value comes from
                ' PutItemID calls on tmp with the BAUAKTE, AD_TEXT4 and AD_TEXT5 items, and FIRMA
                ' and PROJEKT are set as the key.
                newrow = dtKABPRZ.NewRow
                Dim tmp As String = ""
                PutItemID(tmp, "BAUAKTE", H_BAUAKTE.Value)
                PutItemID(tmp, "AD_TEXT4", AD_TEXT4.Value)
                PutItemID(tmp, "AD_TEXT5", AD_TEXT5.Value)
                newrow("DATEN") = tmp
                newrow("FIRMA") = BAR_Global.PR_FIRMA
                newrow("PROJEKT") = H_NUMMER.Value
                dtKABPRZ.Rows.Add(newrow)
                daKABPRZ.Update(dtKABPRZ)
            Else
                Try
                    ' For an existing row, the same three items are passed to PutItemID against
                    ' DATEN of row 0 before the update.
                    PutItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE", H_BAUAKTE.Value)
                    PutItemID(dtKABPRZ.Rows(0)("DATEN"), "AD_TEXT4", AD_TEXT4.Value)
                    PutItemID(dtKABPRZ.Rows(0)("DATEN"), "AD_TEXT5", AD_TEXT5.Value)
                    daKABPRZ.Update(dtKABPRZ)
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                Finally

                End Try

            End If
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If dbcmd IsNot Nothing Then dbcmd.Dispose()
        End Try

        Call L_ANZ_PRO(H_NUMMER.Value)
        ' If either the ST or the AG view is active, only BEZ of the active STANZ row is
        ' refreshed; otherwise the PRANZ row is refreshed. Errors, such as a missing active row,
        ' are ignored.
        If tsm_ANZ_ST.Checked Or tsm_ANZ_AG.Checked Then
            Try
                STANZ.ActiveRow.Cells("BEZ").Value = KUBEZ1.Value
            Catch ex As Exception

            End Try
        Else
            Try

                PRANZ.ActiveRow.Cells("KUBEZ1").Value = KUBEZ1.Value
                PRANZ.ActiveRow.Cells("BAUHERR").Value = BAUHERR.Value
                ' STATUS and KALKULATOR cells are refreshed only when their menu toggles are
                ' checked.
                If tsm_STATUS.Checked Then PRANZ.ActiveRow.Cells("STATUS").Value = DD_STATUS.Text
                If tsm_KALKULATOR.Checked Then PRANZ.ActiveRow.Cells("KALKULATOR").Value = KALKULATOR.Value
            Catch ex As Exception

            End Try

        End If

        ' jetzt angepasste PRO-Spalte im PVANZ-Grid:
        Dim Mandant As Integer = AppVar.FIRMA
        Dim SplitKA As String() ' neu 20200204
        Dim ProNum As String()
        Dim KA_Nummer As String = H_NUMMER.Value

        Try
            For Each row1 As UltraWinGrid.UltraGridRow In PVANZ.Rows

                SplitKA = row1.Cells("PRO").Value.split(vbNewLine)  'neu 20200204
                ProNum = SplitKA(0).Split("/"c)
                Try

                    ' Rows without a second line throw here. The inner Catch swallows the error
                    ' and the loop moves to the next row.
                    If SplitKA(1) <> "" Then ' neu 20200204
                        ' Only the text after the first "/" is compared with the project number.
                        If ProNum(1) = H_NUMMER.Value Then

                            ' The cell is rebuilt from the first line and KUBEZ1. Optional KUBEZ2,
                            ' KUBEZ3 and KUERZEL lines follow when their toggles are on and the
                            ' text is not blank. Example: "12/4711" + "Old" with KUBEZ1 "New" and
                            ' only the KUBEZ2 toggle set, KUBEZ2 "B", becomes "12/4711" + "New" +
                            ' "B".
                            row1.Cells("PRO").Value = ProNum(0) & "/" & ProNum(1) & vbNewLine & KUBEZ1.Value
                            If tsm_PROFAV_KUBEZ2.Checked And GL.iBSStr(KUBEZ2.Value).Trim <> "" Then
                                row1.Cells("PRO").Value = row1.Cells("PRO").Value & vbNewLine & GL.iBSStr(KUBEZ2.Value).Trim
                            End If
                            If tsm_PROFAV_KUBEZ3.Checked And GL.iBSStr(KUBEZ3.Value).Trim <> "" Then
                                row1.Cells("PRO").Value = row1.Cells("PRO").Value & vbNewLine & GL.iBSStr(KUBEZ3.Value).Trim
                            End If
                            If tsm_PROFAV_KUERZEL.Checked And GL.iBSStr(KUERZEL.Value).Trim <> "" Then
                                row1.Cells("PRO").Value = row1.Cells("PRO").Value & vbNewLine & GL.iBSStr(KUERZEL.Value).Trim
                            End If
                            ' Stops after the first matching row, so later rows with the same
                            ' number are left unchanged.
                            Exit For
                        End If
                    End If

                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Passes the button's caption text to L_ANZ_PRO as its argument.
    ''' </summary>
    Private Sub B_AKT_Click(sender As Object, e As EventArgs) Handles B_AKT.Click
        L_ANZ_PRO(B_AKT.Text)
    End Sub


End Class
