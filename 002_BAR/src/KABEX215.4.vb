' Copies cost entries (TL data) from a source position into target positions, driven by two
' function keys on a form. F7 closes the form with DollarStatus set to -1. F8 works out the source
' project from the ROANZ grid or from PROJEKT_REF and counts the rows marked in OZANZ. With no
' marks it copies once, from the active ROANZ position into POSITION_REF; with marks it asks for
' confirmation and copies from QUELL_OZ into each marked row. Every copy goes through
' KAS210_KOPIERE_TL, and a DollarStatus of -1 afterwards stops the run with a warning; otherwise
' the owning form is told to reload through L_KABEX215_ANZ.
Imports GL
Imports CYLARIA.ENTW.iBS.iBSFormulare
Imports CYLARIA.ENTW.iBS.iBSResourceFiles
Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The button takes its pressed color, and the repaint plus a 100 ms pause keep that color
        ' visible before the form reacts.
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        ' Set before Close so that code reading DollarStatus after the form closes sees -1.
        DollarStatus = -1
        Me.Close()
        ' Runs after Close and restores the normal button color.
        F7.BackColor = F7_FARBE_H
    End Sub

    ''' <summary>
    ''' Runs either a single copy or a copy into every marked row, then refreshes the owner and
    ''' resets the factor field TL_FAK.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim IMP_PROJEKT_REF As String
        Dim IMP_PROJEKT_NR As String
        Dim IMP_PROJEKT_POS As String
        Dim IMP_POSITION_REF As String

        Dim ANZ_MARK As Integer


        ASKText = ""

        Cursor.Current = Cursors.WaitCursor

        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)

        ' The source project comes from the active ROANZ row's PRNR when P_TRE is False, otherwise
        ' from PROJEKT_REF.
        Dim REF_PROJEKT As String = ""

        'Passende Werte für die Revision ermitteln
        If P_TRE = False Then
            REF_PROJEKT = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim
        Else
            REF_PROJEKT = PROJEKT_REF
        End If

        Dim PROJEKT_REF_H() As String

        Try
            ' Only the part before the first "·" is kept, so "4711·A" becomes "4711"; a value
            ' without "·" stays whole.
            PROJEKT_REF_H = REF_PROJEKT.Split("·"c)
            REF_PROJEKT = PROJEKT_REF_H(0)
        Catch ex As Exception

        End Try

        IMP_PROJEKT_REF = ""
        IMP_PROJEKT_NR = ""
        IMP_PROJEKT_POS = ""
        IMP_POSITION_REF = ""
        ANZ_MARK = 0

        'Anzahl der markierten Positionen feststellen

        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

            ' An error while reading MARK ends the count, and the rows counted so far are kept.
            Try

                If ROW.Cells("MARK").Value = True Then
                    ANZ_MARK = ANZ_MARK + 1
                End If

            Catch ex As Exception
                Exit For
            End Try

        Next

        ' The active row's OZ goes to LP_AKT when the reference project equals PROJEKT_NR, and to
        ' LP_REF otherwise.
        If PROJEKT_REF = PROJEKT_NR Then
            LP_AKT = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
        Else
            LP_REF = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
        End If

        ' With nothing marked, the active ROANZ position is the source and POSITION_REF is the
        ' single target.
        If ANZ_MARK = 0 Then

            'Keine Positionen markiert
            'Daten eintragen


            IMP_PROJEKT_REF = REF_PROJEKT
            IMP_PROJEKT_NR = PROJEKT_NR
            IMP_PROJEKT_POS = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
            IMP_POSITION_REF = POSITION_REF

            ' Stays True while the copy runs and is reset to False only after a successful copy.
            kopieren_aktiv = True


            ' Looks up the source position's NOTIZ in KABPON by company, project and OZ, and
            ' places it on the clipboard.
            If tsm_NOTIZ.Checked Then
                Dim cmdKABPON As New Odbc.OdbcCommand
                Try
                    cmdKABPON.Connection = Me.cnnPGMKAIBS

                    cmdKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdKABPON.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABPON.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = IMP_PROJEKT_REF
                    cmdKABPON.Parameters.Add("OZ", Data.Odbc.OdbcType.Char).Value = IMP_PROJEKT_POS

                    cmdKABPON.CommandType = CommandType.Text

                    daKABPON.SelectCommand = cmdKABPON

                    dtKABPON = New DataTable
                    daKABPON.Fill(dtKABPON)


                    ' A missing row or an empty note clears the clipboard. A database error is
                    ' swallowed and leaves the clipboard as it was.
                    If dtKABPON.Rows.Count > 0 Then


                        If iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim = "" Then
                            Clipboard.Clear()
                        Else
                            Clipboard.SetText(iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim)
                        End If

                    Else
                        Clipboard.Clear()
                    End If

                Catch ex As Exception

                Finally
                    ' The command is disposed on every path, including a failed query.
                    If Not cmdKABPON Is Nothing Then cmdKABPON.Dispose()
                    cmdKABPON = Nothing
                End Try
            End If

            ' The four branches pass the Checked states of tsm_TLE and tsm_SYNC as the last two
            ' arguments, in that order.
            If tsm_TLE.Checked Then
                If tsm_SYNC.Checked Then
                    KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, True, True)
                Else
                    KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, True, False)
                End If

            Else
                If tsm_SYNC.Checked Then
                    KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, False, True)
                Else
                    KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, False, False)
                End If
            End If


            ' -1 after the copy means the source had no TL, so a warning is shown.
            If DollarStatus = -1 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine TL in der Position vorhanden!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()

                F8.BackColor = F8_FARBE_H

                ' Returns early, so the owner reload, the F2 click and the TL_FAK reset at the end
                ' are skipped.
                Exit Sub

            End If

            kopieren_aktiv = False

            DollarStatus = 0


        Else

            ' Marked rows exist, so the user must confirm a copy from the source position into
            ' each of them.
            F8.BackColor = F8_FARBE_H

            'Hinweis, wieviele Positionen kopiert werden sollen

            Dim POSANZ As String = ""

            ' For ANZ_MARK = 3 the second text line reads "in die '3' markierten Zielpositionen
            ' kopiert werden?".
            If ANZ_MARK = 1 Then
                POSANZ = "' markierte Zielposition kopiert werden?"
            Else
                POSANZ = "' markierten Zielpositionen kopiert werden?"
            End If

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Kostenansätze der gewählten Quellposition")
            PutItemID(ASKText, "T1", "in die '" & ANZ_MARK & POSANZ)
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
            PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' A result above 1 cancels and deselects every marked row. Only a result of 2 also
            ' clears their MARK flags.
            If DollarStatus > 1 Then

                For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

                    If ROW.Cells("MARK").Value = True Then

                        ROW.Selected = False

                        If DollarStatus = 2 Then
                            ROW.Cells("MARK").Value = False
                        End If
                    End If

                Next

                ' Returns after the cancel without copying and without the owner reload at the
                ' end.
                Exit Sub

            End If


            ' The counter is reset and counts again during the copy, so the final message reports
            ' the rows actually processed.
            ANZ_MARK = 0

            IMP_PROJEKT_REF = REF_PROJEKT
            ' In this mode the source position is QUELL_OZ, not the active ROANZ row.
            IMP_PROJEKT_POS = QUELL_OZ
            kopieren_aktiv = True

            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows


                If ROW.Cells("MARK").Value = True Then

                    ' MARK is cleared before the copy, so if a later row stops the run, rows
                    ' already processed are no longer marked.
                    ROW.Cells("MARK").Value = False

                    ANZ_MARK = ANZ_MARK + 1


                    IMP_PROJEKT_NR = PROJEKT_NR

                    ' Each marked row's OZ__ cell gives its target position within PROJEKT_NR.
                    IMP_POSITION_REF = ROW.Cells("OZ__").Value


                    If tsm_TLE.Checked Then
                        If tsm_SYNC.Checked Then

                            KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, True, True)
                        Else
                            KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, True, False)
                        End If

                    Else
                        If tsm_SYNC.Checked Then
                            KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, False, True)
                        Else
                            KAS210_KOPIERE_TL(IMP_PROJEKT_REF, IMP_PROJEKT_POS, IMP_PROJEKT_NR, IMP_POSITION_REF, TL_FAK.Value, False, False)
                        End If

                    End If

                    ' A -1 from any copy stops the loop; rows after it keep their marks and are
                    ' not copied.
                    If DollarStatus = -1 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine TL in der Quellposition vorhanden!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()

                        F8.BackColor = F8_FARBE_H

                        Exit Sub

                    End If
                End If

            Next

            ASKText = ""

            ' Reports how many marked rows were copied into.
            PutItemID(ASKText, "T0", "Die Ansätze wurden in '" & ANZ_MARK & "' Positionen übernommen.")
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

            kopieren_aktiv = False

            DollarStatus = 0

        End If


        ' If the owner's title contains "220", it is cast to KABEN220 and told to reload; a failed
        ' cast or call is ignored.
        If Me.Owner.Text.IndexOf("220") >= 0 Then
            Try
                CType(Me.Owner, KABEN220).L_KABEX215_ANZ()
            Catch ex As Exception

            End Try
        End If


        ' The check is separate, so a title containing both "220" and "215" triggers both
        ' attempts.
        If Me.Owner.Text.IndexOf("215") >= 0 Then
            Try
                CType(Me.Owner, KABTK215).L_KABEX215_ANZ()
            Catch ex As Exception

            End Try
        End If

        ' When tsm_NFE is checked, F2 is clicked through code right after the copy.
        If tsm_NFE.Checked Then
            F2.PerformClick()
        End If
        F8.BackColor = F8_FARBE_H
        ' Clears the factor value so the next copy does not reuse it.
        TL_FAK.Value = ""
    End Sub


End Class
