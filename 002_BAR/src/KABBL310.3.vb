' Loads one sheet record from table KABMEK for the current firm and project, selected by the sheet
' number typed into H_BLATT, and fills the form controls from it. L_ANZ runs the query into
' dtKABMEK through daKABMEK. If nothing is found and the number has at least two characters, it
' hands over to L_ANL_NEU. L_ANL_NEU stores a default row, adds it to the overview table dtMEK and
' calls L_ANZ again, so the new sheet is reloaded and shown like an existing one.
Imports CYLARIA.ENTW.iBS
Imports iBSZeichenGL
Imports iBSZeichenGL.GL
Imports iBSZeichenGL.GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Partial Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the sheet for the number in H_BLATT and either shows it, rejects a too short number,
    ''' or creates the sheet. When a row is found, only the first row of the result is used.
    ''' </summary>
    Public Sub L_ANZ()


        ' An empty sheet number does no query and only calls L_PB_ANZ with "AUS" and 0.
        If iBSStr(H_BLATT.Value).Trim = "" Then L_PB_ANZ("AUS", 0) : Exit Sub


        Cursor.Current = Cursors.WaitCursor


        Dim KAB_USRCMD As New OdbcCommand

        KAB_USRCMD.Parameters.Clear()

        Try
            KAB_USRCMD.Connection = cnnPGMKAIBS
            ' The three placeholders are bound by position, so the parameters below must stay in
            ' the order FIRMA, PROJEKT, BLATT.
            KAB_USRCMD.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

            KAB_USRCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KAB_USRCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KAB_USRCMD.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(H_BLATT.Value).Trim

            KAB_USRCMD.CommandType = CommandType.Text
            daKABMEK.SelectCommand = KAB_USRCMD
            ' Each call replaces dtKABMEK, so the table always holds just this query's result and
            ' its column layout. L_ANL_NEU relies on that layout when it builds a new row.
            dtKABMEK = New DataTable
            dtKABMEK.Clear()

            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count = 0 Then

                ' TextLength counts the untrimmed text. For example, "1" shows the message below,
                ' while "01" creates a new sheet.
                If H_BLATT.TextLength < 2 Then


                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Stellenanzahl der Blattnummer muß mindestens '2' [01,02...] sein!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0

                    ASK()
                    H_BLATT.Focus()

                Else
                    ' After the insert, L_ANL_NEU calls L_ANZ again. The Exit Sub below then ends
                    ' this first call without touching the controls.
                    L_ANL_NEU(H_BLATT.Value)
                End If


                Exit Sub
            End If

        Catch ex As Exception
            ' Query errors are passed to Fehlermeldung and the method stops, so the controls keep
            ' their previous values.
            Dim st As New StackTrace()
            Dim ST_Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not KAB_USRCMD Is Nothing Then KAB_USRCMD.Dispose()
        End Try

        H_BLATT.Appearance.ForeColor = FARBE_WIF_V
        H_BLATT.Appearance.BackColor = FARBE_WIF_H
        ' Writes back the stored sheet number, so the field ends up showing the trimmed database
        ' value.
        H_BLATT.Value = iBSStr(dtKABMEK.Rows(0).Item("BLATT")).Trim


        If iBSBool(dtKABMEK.Rows(0).Item("AKTIV_KZ")) = True Then
            CB_AKTIV.Checked = True
        Else
            CB_AKTIV.Checked = False
        End If

        TEXT_01.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_01.Appearance.BackColor = FARBE_ANZ_H
        TEXT_01.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_01")).Trim

        TEXT_02.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_02.Appearance.BackColor = FARBE_ANZ_H
        TEXT_02.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_02")).Trim

        TEXT_03.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_03.Appearance.BackColor = FARBE_ANZ_H
        TEXT_03.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_03")).Trim

        TEXT_04.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_04.Appearance.BackColor = FARBE_ANZ_H
        TEXT_04.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_04")).Trim

        TEXT_05.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_05.Appearance.BackColor = FARBE_ANZ_H
        TEXT_05.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_05")).Trim

        TEXT_06.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_06.Appearance.BackColor = FARBE_ANZ_H
        TEXT_06.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_06")).Trim

        TEXT_07.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_07.Appearance.BackColor = FARBE_ANZ_H
        TEXT_07.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_07")).Trim

        TEXT_08.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_08.Appearance.BackColor = FARBE_ANZ_H
        TEXT_08.Value = iBSStr(dtKABMEK.Rows(0).Item("TEXT_08")).Trim

        H_DATUM.Appearance.ForeColor = FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = FARBE_ANZ_H


        Try
            ' If the stored date cannot be converted or assigned, the catch clears the date field
            ' instead of stopping the display.
            H_DATUM.DateTime = iBSDate(dtKABMEK.Rows(0).Item("DATUM_ERF"))

        Catch ex As Exception
            H_DATUM.Value = Nothing
        End Try


        DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
        DD_KTR.Appearance.BackColor = FARBE_ANZ_H
        DD_KTR.Value = dtKABMEK.Rows(0).Item("KTRA")


        'Aktivzeile in der Blattübersicht aufzeigen

        For Each _row As UltraGridRow In BLANZ.Rows

            ' Marks only the overview row whose BNR equals the trimmed sheet number and clears the
            ' mark on all others, so a stale selection cannot remain.
            If iBSStr(_row.Cells("BNR").Value) = iBSStr(H_BLATT.Value).Trim Then

                _row.Activated = True
                _row.Selected = True

            Else
                _row.Activated = False
                _row.Selected = False
            End If

        Next

        'Anzeigen von gültig-bis mit gültig-von

        Try

            Dim _avonbisStr() As String

            For _av1 = 0 To DD_VON.Items.Count - 1


                ' Each DD_VON entry is split at "·", and its first part is compared with the sheet
                ' number. DD_BIS is set to the same index, so both lists must hold their entries
                ' in the same order. Any error here is ignored, and the lists keep their
                ' selection.
                _avonbisStr = DD_VON.Items(_av1).split("·")

                If iBSStr(_avonbisStr(0)).Trim = iBSStr(H_BLATT.Value).Trim Then

                    DD_VON.SelectedIndex = _av1
                    DD_BIS.SelectedIndex = _av1

                    Exit For
                End If

            Next

        Catch ex As Exception

        End Try


        ' The flags are tested in the order LV, VA, GS, and the first one equal to "T" chooses
        ' index 1, 2 or 3. If none matches, the index is 0.
        If iBSStr(dtKABMEK.Rows(0).Item("LV_MENGE")).Trim = "T" Then
            DD_MKZ.SelectedIndex = 1

        ElseIf iBSStr(dtKABMEK.Rows(0).Item("VA_MENGE")).Trim = "T" Then
            DD_MKZ.SelectedIndex = 2

        ElseIf iBSStr(dtKABMEK.Rows(0).Item("GS_MENGE")).Trim = "T" Then
            DD_MKZ.SelectedIndex = 3

        Else
            DD_MKZ.SelectedIndex = 0
        End If

        If iBSBool(dtKABMEK.Rows(0).Item("ERL_KZ")) = True Then
            CB_SPERRE.Checked = True
        Else
            CB_SPERRE.Checked = False
        End If

        ' Non-administrators see the lock state but cannot change it. This line never enables the
        ' box again, so once disabled it stays disabled.
        If AppVar.ADMINISTRATOR = False Then CB_SPERRE.Enabled = False

        GRAFIK.Appearance.ForeColor = FARBE_ANZ_V
        GRAFIK.Appearance.BackColor = FARBE_ANZ_H
        GRAFIK.Value = iBSStr(dtKABMEK.Rows(0).Item("GRAFIK")).Trim

        H_BLATT.Focus()

    End Sub

    ''' <summary>
    ''' Creates the sheet in H_BLATT with default values and then shows it through L_ANZ. It expects
    ''' dtKABMEK to have been filled by L_ANZ beforehand.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _aka As String)

        Dim dr As DataRow
        ' The new row is marked active, gets "????" as its first text and today as its entry date.
        ' FA_MENGE is true and the other quantity flags are false, so L_ANZ later selects DD_MKZ
        ' index 0.
        dr = dtKABMEK.NewRow

        Try

            dr("FIRMA") = PR_FIRMA
            dr("PROJEKT") = PROJEKT_NR
            dr("BLATT") = iBSStr(H_BLATT.Value).Trim

            dr("AKTIV_KZ") = iBSDBBool(True)
            dr("TEXT_01") = "????"
            dr("DATUM_ERF") = Date.Today

            dr("FA_MENGE") = iBSDBBool(True)


            dr("LV_MENGE") = iBSDBBool(False)
            dr("VA_MENGE") = iBSDBBool(False)
            dr("GS_MENGE") = iBSDBBool(False)
            dr("GL_MENGE") = iBSDBBool(False)
            dr("AU_MENGE") = iBSDBBool(False)

            dtKABMEK.Rows.Add(dr)


            Try

                ' If saving fails, the method stops before dtMEK is changed, so the overview does
                ' not list a sheet that was never stored.
                daKABMEK.Update(dtKABMEK)

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ST_Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ST_Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' Adds the sheet number, the placeholder text and True to the overview table, then rebinds
        ' the grid so the new entry is shown.
        dtMEK.Rows.Add(iBSStr(H_BLATT.Value).Trim, "????", True)
        BLANZ.DataSource = dtMEK

        ' The second L_ANZ reloads the sheet from the database and fills all controls.
        L_ANZ()

        For Each _row As UltraGridRow In BLANZ.Rows

            ' This compares against the untrimmed H_BLATT value and stops at the first match.
            If iBSStr(_row.Cells("BNR").Value) = H_BLATT.Value Then

                _row.Activated = True

                Exit For
            Else

                _row.Activated = False

            End If

        Next

        StartMerker = False

        ' Pads the sheet number with spaces to ten characters before the "blatt_neu" marker. For
        ' example, "01" (length 2) gets eight spaces: "01" plus 8 spaces makes 10 characters,
        ' followed by "blatt_neu".
        If H_BLATT.TextLength = 2 Then
            VerbindungsOffizier = H_BLATT.Value & "        blatt_neu"
        ElseIf H_BLATT.TextLength = 3 Then
            VerbindungsOffizier = H_BLATT.Value & "       blatt_neu"
        ElseIf H_BLATT.TextLength = 4 Then
            VerbindungsOffizier = H_BLATT.Value & "      blatt_neu"
        ElseIf H_BLATT.TextLength = 5 Then
            VerbindungsOffizier = H_BLATT.Value & "     blatt_neu"
        ElseIf H_BLATT.TextLength = 6 Then
            VerbindungsOffizier = H_BLATT.Value & "    blatt_neu"
        ElseIf H_BLATT.TextLength = 7 Then
            VerbindungsOffizier = H_BLATT.Value & "   blatt_neu"
        ElseIf H_BLATT.TextLength = 8 Then
            VerbindungsOffizier = H_BLATT.Value & "  blatt_neu"
        ElseIf H_BLATT.TextLength = 9 Then
            VerbindungsOffizier = H_BLATT.Value & " blatt_neu"
        Else
            ' Numbers with ten or more characters get no padding, and neither does any other
            ' length not listed above.
            VerbindungsOffizier = H_BLATT.Value & "blatt_neu"
        End If

        H_BLATT.Focus()

    End Sub

End Class
