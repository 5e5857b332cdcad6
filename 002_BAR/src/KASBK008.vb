' Loads, displays and saves one KASBKR record, keyed by firm, year and book number, on this form.
' L_ANZ reads the record into the shared dtKASBKR and copies its columns into the edit controls.
' L_SPEICHERN reads the same record again, copies the controls back into it and writes it through
' daKASBKR. It then calls L_HOLE_BK and L_ANZ to redisplay the saved record and reactivate its
' grid row. Both methods replace dtKASBKR with a fresh table and set daKASBKR.SelectCommand, so
' the Update in L_SPEICHERN works on the table and command that its own first step just built.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen und Subs"
    ''' <summary>
    ''' Saves the edited record. Year and book number come from H_JAHR and H_BKR, and the firm from
    ''' AppVar.FIRMA.
    ''' </summary>
    Sub L_SPEICHERN()
        Dim ds_cmd As New Odbc.OdbcCommand
        Dim cb_aktjahr As Integer
        Dim cb_aktkto As Integer
        Try
            With ds_cmd
                .Connection = cnnPGMKAIBS

                ' The row is read again before saving, so the edits are applied to the row as it
                ' is now stored, not to the table left by an earlier L_ANZ call.
                .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = iBSInt(H_JAHR.Value)
                .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = iBSInt(H_BKR.Value)

                .CommandType = CommandType.Text

                daKASBKR.SelectCommand = ds_cmd

                'Dataset erzeugen
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)
            End With
        Catch ex As Exception
            Dim errStack As New StackTrace
            Dim errFehler As Fehlermeldung
            ' The error is reported but the method carries on. The next block reads Rows(0), so an
            ' empty or failed load makes that block fail and return.
            errFehler = New Fehlermeldung(errStack, ex, False, "")
        Finally
            If ds_cmd IsNot Nothing Then
                ds_cmd.Dispose()
            End If
        End Try

        Try
            ' Every assignment here targets Rows(0). If no row matched the key, the first line
            ' throws, nothing is written and the refresh below is skipped.
            dtKASBKR.Rows(0).Item("BEZ") = iBSStr(BEZ.Value).Trim
            dtKASBKR.Rows(0).Item("RNR") = iBSLng(RNR.Value)
            dtKASBKR.Rows(0).Item("KOM") = iBSStr(KOM.Value).Trim
            dtKASBKR.Rows(0).Item("P01") = iBSStr(DD_ART.Value).Trim
            dtKASBKR.Rows(0).Item("RNR15") = iBSLng(RNR15.Value)

            ' Both boxes store "B", only CB_ALF stores "A" and only CB_MAS stores "M". With
            ' neither box checked, BEREICH keeps its stored value.
            If CB_ALF.Checked = True And CB_MAS.Checked = True Then
                dtKASBKR.Rows(0).Item("BEREICH") = "B"
            ElseIf CB_ALF.Checked = True Then
                dtKASBKR.Rows(0).Item("BEREICH") = "A"
            ElseIf CB_MAS.Checked = True Then
                dtKASBKR.Rows(0).Item("BEREICH") = "M"
            End If

            ' Each user field has its own Try. A failure in one leaves that column as loaded and
            ' does not stop the remaining fields or the save.
            Try
                If iBSStr(DD_USER_01.Value).Trim = "" Then
                    dtKASBKR.Rows(0).Item("USER_01") = ""
                Else
                    ' Only the text before the first "•" is stored. For example, a display text
                    ' "AB • Name" saves "AB", and a text without a "•" is saved whole.
                    Dim cb_dummy() As String = DD_USER_01.Text.Split("•"c)
                    dtKASBKR.Rows(0).Item("USER_01") = iBSStr(cb_dummy(0)).Trim
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(DD_USER_02.Value).Trim = "" Then
                    dtKASBKR.Rows(0).Item("USER_02") = ""
                Else
                    Dim cb_dummy() As String = DD_USER_02.Text.Split("•"c)
                    dtKASBKR.Rows(0).Item("USER_02") = iBSStr(cb_dummy(0)).Trim
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(DD_USER_03.Value).Trim = "" Then
                    dtKASBKR.Rows(0).Item("USER_03") = ""
                Else
                    Dim cb_dummy() As String = DD_USER_03.Text.Split("•"c)
                    dtKASBKR.Rows(0).Item("USER_03") = iBSStr(cb_dummy(0)).Trim
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(DD_USER_04.Value).Trim = "" Then
                    dtKASBKR.Rows(0).Item("USER_04") = ""
                Else
                    Dim cb_dummy() As String = DD_USER_04.Text.Split("•"c)
                    dtKASBKR.Rows(0).Item("USER_04") = iBSStr(cb_dummy(0)).Trim
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(DD_USER_05.Value).Trim = "" Then
                    dtKASBKR.Rows(0).Item("USER_05") = ""
                Else
                    Dim cb_dummy() As String = DD_USER_05.Text.Split("•"c)
                    dtKASBKR.Rows(0).Item("USER_05") = iBSStr(cb_dummy(0)).Trim
                End If
            Catch ex As Exception
            End Try

            dtKASBKR.Rows(0).Item("BKR_FIBU_R") = iBSInt(BKR_FIBU_R.Value)
            dtKASBKR.Rows(0).Item("BKR_FIBU_G") = iBSInt(BKR_FIBU_G.Value)
            dtKASBKR.Rows(0).Item("BKR_FIBU_A") = iBSInt(BKR_FIBU_A.Value)
            dtKASBKR.Rows(0).Item("BKR_FIBU_S") = iBSInt(BKR_FIBU_S.Value)
            dtKASBKR.Rows(0).Item("BKR_FIBU_T") = iBSInt(BKR_FIBU_T.Value)

            ' Writes the changed row back through the adapter. Any error lands in the Catch below
            ' and returns before the display is refreshed.
            daKASBKR.Update(dtKASBKR)

        Catch ex As Exception
            Dim errStack As New StackTrace
            Dim errFehler As Fehlermeldung
            errFehler = New Fehlermeldung(errStack, ex, False, "")
            Return
        Finally
        End Try

        ' The key is kept in locals and written back to H_JAHR and H_BKR after L_HOLE_BK. L_ANZ
        ' and the grid search then use the saved key whatever that call leaves in those fields.
        cb_aktjahr = iBSInt(H_JAHR.Value)
        cb_aktkto = iBSInt(H_BKR.Value)

        L_HOLE_BK()

        H_JAHR.Value = cb_aktjahr
        H_BKR.Value = cb_aktkto

        L_ANZ(cb_aktjahr, cb_aktkto)

        ' Stops at the first row whose BKJ and BKR match. Rows before it are deactivated and rows
        ' after it are left as they are.
        For Each I_Row As UltraGridRow In BKANZ.Rows
            If iBSInt(I_Row.Cells("BKJ").Value) = cb_aktjahr And iBSInt(I_Row.Cells("BKR").Value) = cb_aktkto Then
                I_Row.Activated = True
                Exit Sub
            Else
                I_Row.Activated = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Loads the record for _jahr and _bkr and fills every edit control from it. It also sets
    ''' BasisNummer and BasisNummer15, clears the search field and selects the matching grid row.
    ''' </summary>
    Sub L_ANZ(ByVal _jahr As Integer, ByVal _bkr As Integer)
        Dim ds_cmd As New Odbc.OdbcCommand
        Try
            With ds_cmd
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
                .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr

                .CommandType = CommandType.Text

                daKASBKR.SelectCommand = ds_cmd

                'Dataset erzeugen
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)

                ' When no row exists, L_ANL_NEU is called with the values in H_JAHR and H_BKR, not
                ' with _jahr and _bkr. The code after the Try reads dtKASBKR.Rows(0), so it needs
                ' the table to hold a row by then.
                If dtKASBKR.Rows.Count = 0 Then
                    L_ANL_NEU(iBSInt(H_JAHR.Value), iBSInt(H_BKR.Value))
                End If
            End With
        Catch ex As Exception
            Dim errStack As New StackTrace
            Dim errFehler As Fehlermeldung
            errFehler = New Fehlermeldung(errStack, ex, False, "")
            ' On an error the controls keep their previous contents, because the method returns
            ' before any of them are filled.
            Return
        Finally
            If ds_cmd IsNot Nothing Then
                ds_cmd.Dispose()
            End If
        End Try
        ' The key and number fields use the FARBE_WIF colours and the descriptive fields use the
        ' FARBE_ANZ colours.
        H_JAHR.Appearance.ForeColor = FARBE_WIF_V
        H_JAHR.Appearance.BackColor = FARBE_WIF_H
        H_JAHR.Value = iBSInt(dtKASBKR.Rows(0).Item("JAHR"))

        H_BKR.Appearance.ForeColor = FARBE_WIF_V
        H_BKR.Appearance.BackColor = FARBE_WIF_H
        H_BKR.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR"))

        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        BEZ.Value = iBSStr(dtKASBKR.Rows(0).Item("BEZ")).Trim

        RNR.Appearance.ForeColor = FARBE_WIF_V
        RNR.Appearance.BackColor = FARBE_WIF_H
        RNR.Value = iBSLng(dtKASBKR.Rows(0).Item("RNR"))


        RNR15.Appearance.ForeColor = FARBE_WIF_V
        RNR15.Appearance.BackColor = FARBE_WIF_H
        RNR15.Value = iBSLng(dtKASBKR.Rows(0).Item("RNR15"))

        ' A stored RNR15 of 0 is shown as an empty field instead of "0".
        If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) = 0 Then RNR15.Value = ""

        ' The stored numbers are kept in BasisNummer and BasisNummer15. RNR goes through iBSInt
        ' here, while RNR is shown through iBSLng.
        BasisNummer = iBSInt(dtKASBKR.Rows(0).Item("RNR"))
        BasisNummer15 = iBSLng(dtKASBKR.Rows(0).Item("RNR15"))

        ' Both boxes are cleared first, so a BEREICH other than "B", "A" or "M" shows neither box
        ' checked. This mirrors the mapping used when saving.
        CB_ALF.Checked = False
        CB_MAS.Checked = False

        If iBSStr(dtKASBKR.Rows(0).Item("BEREICH")).Trim = "B" Then
            CB_ALF.Checked = True
            CB_MAS.Checked = True
        ElseIf iBSStr(dtKASBKR.Rows(0).Item("BEREICH")).Trim = "A" Then
            CB_ALF.Checked = True
        ElseIf iBSStr(dtKASBKR.Rows(0).Item("BEREICH")).Trim = "M" Then
            CB_MAS.Checked = True
        End If

        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        KOM.Value = iBSStr(dtKASBKR.Rows(0).Item("KOM")).Trim

        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        DD_ART.Value = iBSStr(dtKASBKR.Rows(0).Item("P01")).Trim

        SUEIN.Value = ""
        ' SUCHEN is called on dvKASBKR with an empty search string, and the search field is
        ' emptied and hidden.
        SUCHEN(dvKASBKR, "", False)

        SUEIN.Visible = False

        For Each I_Row As UltraGridRow In BKANZ.Rows
            ' Unlike the loop in L_SPEICHERN, this one visits every row. Each row is activated and
            ' selected or cleared, and the matching row is scrolled into view.
            If iBSInt(I_Row.Cells("BKJ").Value) = iBSInt(H_JAHR.Value) And iBSInt(I_Row.Cells("BKR").Value) = iBSInt(H_BKR.Value) Then
                I_Row.Activated = True
                I_Row.Selected = True

                BKANZ.ActiveRowScrollRegion.ScrollRowIntoView(BKANZ.ActiveRow)
            Else
                I_Row.Activated = False
                I_Row.Selected = False
            End If
        Next

        DD_USER_01.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER_01.Appearance.BackColor = FARBE_ANZ_H
        ' An empty or blank stored user code leaves the drop-down empty; otherwise the trimmed
        ' code becomes its value.
        If iBSStr(dtKASBKR.Rows(0).Item("USER_01")).Trim = "" Then
            DD_USER_01.Value = ""
        Else
            DD_USER_01.Value = iBSStr(dtKASBKR.Rows(0).Item("USER_01")).Trim
        End If

        DD_USER_02.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER_02.Appearance.BackColor = FARBE_ANZ_H
        If iBSStr(dtKASBKR.Rows(0).Item("USER_02")).Trim = "" Then
            DD_USER_02.Value = ""
        Else
            DD_USER_02.Value = iBSStr(dtKASBKR.Rows(0).Item("USER_02")).Trim
        End If

        DD_USER_03.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER_03.Appearance.BackColor = FARBE_ANZ_H
        If iBSStr(dtKASBKR.Rows(0).Item("USER_03")).Trim = "" Then
            DD_USER_03.Value = ""
        Else
            DD_USER_03.Value = iBSStr(dtKASBKR.Rows(0).Item("USER_03")).Trim
        End If

        DD_USER_04.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER_04.Appearance.BackColor = FARBE_ANZ_H
        If iBSStr(dtKASBKR.Rows(0).Item("USER_04")).Trim = "" Then
            DD_USER_04.Value = ""
        Else
            DD_USER_04.Value = iBSStr(dtKASBKR.Rows(0).Item("USER_04")).Trim
        End If

        DD_USER_05.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER_05.Appearance.BackColor = FARBE_ANZ_H
        If iBSStr(dtKASBKR.Rows(0).Item("USER_05")).Trim = "" Then
            DD_USER_05.Value = ""
        Else
            DD_USER_05.Value = iBSStr(dtKASBKR.Rows(0).Item("USER_05")).Trim
        End If

        BKR_FIBU_R.Appearance.ForeColor = FARBE_ANZ_V
        BKR_FIBU_R.Appearance.BackColor = FARBE_ANZ_H
        BKR_FIBU_R.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_R"))

        ' A stored FIBU number of 0 is shown as an empty field. For example, a BKR_FIBU_R of 0
        ' displays "" and 4711 displays 4711. The same rule applies to the G, A, S and T fields
        ' below.
        If iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_R")) = 0 Then BKR_FIBU_R.Value = ""

        BKR_FIBU_G.Appearance.ForeColor = FARBE_ANZ_V
        BKR_FIBU_G.Appearance.BackColor = FARBE_ANZ_H
        BKR_FIBU_G.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_G"))

        If iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_G")) = 0 Then BKR_FIBU_G.Value = ""

        BKR_FIBU_A.Appearance.ForeColor = FARBE_ANZ_V
        BKR_FIBU_A.Appearance.BackColor = FARBE_ANZ_H
        BKR_FIBU_A.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_A"))

        If iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_A")) = 0 Then BKR_FIBU_A.Value = ""

        BKR_FIBU_S.Appearance.ForeColor = FARBE_ANZ_V
        BKR_FIBU_S.Appearance.BackColor = FARBE_ANZ_H
        BKR_FIBU_S.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_S"))

        If iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_S")) = 0 Then BKR_FIBU_S.Value = ""

        BKR_FIBU_T.Appearance.ForeColor = FARBE_ANZ_V
        BKR_FIBU_T.Appearance.BackColor = FARBE_ANZ_H
        BKR_FIBU_T.Value = iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_T"))

        If iBSInt(dtKASBKR.Rows(0).Item("BKR_FIBU_T")) = 0 Then BKR_FIBU_T.Value = ""

        ' Focus returns to the year field once the record is shown.
        H_JAHR.Focus()
    End Sub

#End Region


End Class
