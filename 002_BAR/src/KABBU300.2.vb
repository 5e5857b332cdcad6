' Posts each row of the RKANZ grid that is selected or has its DRUK cell set, and builds a
' protocol table of the posted rows. For each row it overrides the BELEGKREIS controls with values
' looked up in dtBKR by year and BKR. It then calls L_BUCHEN_RK, restores the controls and adds a
' line to dtPRO. After the loop it exports the protocol via L_EXCEL_PDF, shows a summary through
' ASK and finishes with L_ENDE. ichbinzugange stays true for the whole run.
Imports GL.GLModule
Imports GL.UFModule
Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Beck As ToolStripMenuItem


    Private Sub L_ABLAUF()

        ichbinzugange = True
        anzahl_buch = 0
        iBS_SetStatusText("Buchen aktiv...")
        Cursor.Current = Cursors.WaitCursor
        Dim x As Integer = 0

        ' This first pass only counts the rows so the progress bar can be sized. The second loop
        ' uses the same selection test, so the count equals the number of PerformStep calls.
        For Each row In RKANZ.Rows
            If row.Selected = True Or row.Cells("DRUK").Value = True Then x += 1
        Next

        L_HOLE_UE()

        L_PB_ANZ("EIN", x)

        ' The columns are cleared and rebuilt on every run so dtPRO has exactly the nine columns,
        ' in the order the Rows.Add call below supplies its values.
        dtPRO.Clear()
        dtPRO.Columns.Clear()

        dtPRO.Columns.Add("RENR", GetType(String))
        dtPRO.Columns.Add("RDAT", GetType(String))
        dtPRO.Columns.Add("AG01", GetType(String))
        dtPRO.Columns.Add("KDNR", GetType(String))
        dtPRO.Columns.Add("TE01", GetType(String))
        dtPRO.Columns.Add("KONR", GetType(String))
        dtPRO.Columns.Add("SAKO", GetType(String))
        dtPRO.Columns.Add("RSUM", GetType(String))
        dtPRO.Columns.Add("BKR_", GetType(String))

        Dim RENR As String = ""
        Dim JAHR As Integer = 0
        Dim BKR As Integer = 0
        lfd_nr = 0

        For Each row In RKANZ.Rows

            If row.Selected = True Or row.Cells("DRUK").Value = True Then

                UPB.PerformStep()
                row.Activated = True
                Refresh()

                RENR = iBSStr(row.Cells("RENR").Value).Trim
                JAHR = iBSInt(row.Cells("JAHR").Value)
                BKR = iBSInt(row.Cells("BKR_").Value)

                ' The current control values are saved so that an override for one row does not
                ' carry over into the next row.
                Dim BELEG_ As Integer = BELEGKREIS.Value
                Dim BELEG_A As Integer = BELEGKREIS.Value
                Dim BELEG_AR As Integer = BELEGKREIS_AR.Value
                Dim BELEG_S As Integer = BELEGKREIS_SR.Value
                Dim BELEG_T As Integer = BELEGKREIS_TS.Value

                Try

                    For i = 0 To dtBKR.Rows.Count - 1

                        ' The first dtBKR row whose KEY matches the year and BKR joined by a dot
                        ' is used, and Exit For stops the search there.
                        If iBSInt(dtBKR.Rows(i).Item("KEY")) = JAHR & "." & BKR Then

                            ' A zero in a column keeps the current value. BKR_G is applied after
                            ' BKR_R, so when both are nonzero, BELEGKREIS ends up with BKR_G.
                            If iBSInt(dtBKR.Rows(i).Item("BKR_R")) <> 0 Then BELEGKREIS.Value = iBSInt(dtBKR.Rows(i).Item("BKR_R"))
                            If iBSInt(dtBKR.Rows(i).Item("BKR_G")) <> 0 Then BELEGKREIS.Value = iBSInt(dtBKR.Rows(i).Item("BKR_G"))
                            If iBSInt(dtBKR.Rows(i).Item("BKR_A")) <> 0 Then BELEGKREIS_AR.Value = iBSInt(dtBKR.Rows(i).Item("BKR_A"))
                            If iBSInt(dtBKR.Rows(i).Item("BKR_S")) <> 0 Then BELEGKREIS_SR.Value = iBSInt(dtBKR.Rows(i).Item("BKR_S"))
                            If iBSInt(dtBKR.Rows(i).Item("BKR_T")) <> 0 Then BELEGKREIS_TS.Value = iBSInt(dtBKR.Rows(i).Item("BKR_T"))

                            Exit For

                        End If

                    Next

                Catch ex As Exception
                    ' A lookup failure is reported, and posting still goes ahead with whatever
                    ' values had been set before the error.
                    Dim trace As New StackTrace
                    Dim Fehler As New GL.Fehlermeldung(trace, ex, False, "")
                End Try

                L_BUCHEN_RK(RENR, JAHR, BKR)

                BELEGKREIS.Value = BELEG_
                BELEGKREIS_AR.Value = BELEG_AR
                BELEGKREIS_SR.Value = BELEG_S
                BELEGKREIS_TS.Value = BELEG_T

                drPRO = dtPRO.NewRow
                ' bu_text and BKR_Buchen are read right after L_BUCHEN_RK for this row. BKR_Buchen
                ' is padded to two digits, so 7 becomes "07".
                dtPRO.Rows.Add(row.Cells("RENR").Value, row.Cells("RDAT").Value, row.Cells("AG01").Value, row.Cells("KDNR").Value, bu_text,
                               row.Cells("KONR").Value, row.Cells("SAKO").Value, row.Cells("RSUM").Value, BKR_Buchen.ToString("00"))

            End If

        Next

        ' This closes the progress display opened with "EIN" before the loop.
        L_PB_ANZ("AUS", 0)

        L_EXCEL_PDF()

        ichbinzugange = False

        ASKText = ""
        ' anzahl_buch was reset to 0 at the start, so the reported count covers this run only.
        PutItemID(ASKText, "T0", "Es wurden '" & anzahl_buch & "' Buchungssätze [Übergabenummer=" & Uebergabe_Nr & "] geschrieben!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Protokollverzeichnis: " & TMPDIR & " [Protokoll in Excel und/oder PDF (je nach eingestellter Option]")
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
        '---------------------------------------------------------------------------------------
        DollarStatus = 0
        ASK()
        '---------------------------------------------------------------------------------------

        Cursor.Current = Cursors.Default
        iBS_SetStatusText("")

        L_ENDE()

    End Sub

End Class
