' Lets the user split deduction amounts over the project's positions and store them. L_OZ_LESEN
' fills dtKABPOS with the project's non-level positions, largest GP_KAL first, and passes the hit
' count to L_PB_ANZ. L_RECHNEN works on the active OZANZ grid row: it derives the new unit price
' from the deduction in GPAB and totals all deductions into GES_AB. L_SPEICHERN rewrites the
' project's KABAOP rows, sets EP_ZIEL in every position, leaves the total in ABGABESUMME and
' closes the form. All three share the adapter daKABPOS, and the confirmation dialogs pass data
' through ASKText and DollarStatus.
Imports System.Math
Imports GL

Partial Friend Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SPEICHERN()

        ASKText = ""
        Dim OZAlt As String = ""
        Dim FAKAlt As String = ""

        Dim wNew As Decimal = 0
        Dim wVS_01 As Decimal = 0

        Dim wGP__ As Decimal = 0
        Dim wGPSUM As Decimal = 0

        Dim anz As Integer = 0

        ' Counts the grid rows that have a nonzero deduction. A GPAB value that cannot be
        ' converted counts as zero, so a grid with no usable amount only shows the warning below
        ' and changes nothing.
        For Each dRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            Try
                wGP__ = iBSDec(dRow.Cells("GPAB").Value)
            Catch ex As Exception
                wGP__ = 0
            End Try
            If wGP__ = 0 Then
            Else
                anz = anz + 1
            End If
        Next

        If anz = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Kein Verteilungsbetrag vorhanden!")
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
            ' DollarStatus is reset before each ASK so that the value read afterwards comes from
            ' this dialog alone.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        PutItemID(ASKText, "T0", "Die Abgabebeträge der jeweiligen Position werden gespeichert.")
        PutItemID(ASKText, "T1", "Die neue berechneten EP's werden als Ziel-EP's in den jeweiligen Positionen abgestellt!")
        PutItemID(ASKText, "T2", "Alle anderen Ziel-EP's der Positionen werden auf Null gesetzt!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Anschließend kann die Gesamtsumme aller Abgaben als Umlage über alle oder ausgewählte")
        PutItemID(ASKText, "T5", "Positionen verteilt werden.")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

        ' A DollarStatus of 2 after the confirmation ends the save before anything is deleted or
        ' written.
        If DollarStatus = 2 Then
            Exit Sub
        End If

        iBS_SetStatusText("Vorhandene Daten [KABAOP] aktiv...")
        Refresh()

        ' All stored deductions for this company and project are removed first, so the inserts
        ' below replace them completely. A failed delete is reported and nothing is saved.
        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.Parameters.Clear()
                cmd.CommandText = "DELETE FROM KABAOP WHERE FIRMA = ? AND PROJEKT = ?"
                ' ODBC parameters are positional, so they must be added in the same order as the ?
                ' placeholders in the statement.
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                Dim fehler As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End Using

        Using cmd As New Odbc.OdbcCommand
            iBS_SetStatusText("Speichern aktiv...")
            Refresh()

            ' Every grid row is visited, not only rows with a deduction, because every position's
            ' EP_ZIEL is rewritten. The row stays activated and selected while its own update
            ' runs.
            For Each rowAN As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                rowAN.Activated = True
                rowAN.Selected = True

                Try
                    wGP__ = iBSDec(rowAN.Cells("GPAB").Value)
                Catch ex As Exception
                    wGP__ = 0
                End Try

                OZAlt = iBSStr(rowAN.Cells("OZ").Value)

                ' With a zero deduction no KABAOP row is written and the position's EP_ZIEL
                ' becomes 0, as the confirmation text announces.
                If wGP__ = 0 Then
                    wNew = 0
                Else
                    FAKAlt = iBSStr(rowAN.Cells("FAK_").Value).Trim
                    wVS_01 = iBSDec(rowAN.Cells("GPAB").Value)
                    wNew = iBSDec(rowAN.Cells("NEU_").Value)

                    ' One KABAOP row is written for each nonzero deduction. KOMMENTAR takes the
                    ' raw FAK_ cell value, and Update runs right after Add, so each insert goes
                    ' out at once rather than in one batch at the end.
                    Dim newzeried As DataRow = dtKABAOP.NewRow

                    newzeried.Item("FIRMA") = PR_FIRMA
                    newzeried.Item("PROJEKT") = PROJEKT_NR
                    newzeried.Item("OZ") = OZAlt
                    newzeried.Item("VS_01") = wVS_01
                    newzeried.Item("KOMMENTAR") = rowAN.Cells("FAK_").Value

                    dtKABAOP.Rows.Add(newzeried)
                    daKABAOP.Update(dtKABAOP)
                End If

                ' The running total includes zero rows, which add nothing. It becomes ABGABESUMME
                ' only if the loop finishes without an early exit.
                wGPSUM = wGPSUM + wGP__

                ' One command object serves every row. Its parameters are cleared before they are
                ' re-added for this row's OZ, and it becomes the adapter's select command before
                ' the position is re-read into a fresh table.
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAlt
                    cmd.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmd
                    dtKABPOS = New DataTable()
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                    Dim fehler As New Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try
                ' Only the first row returned for this OZ gets the new target unit price.
                dtKABPOS.Rows(0).Item("EP_ZIEL") = wNew

                ' A failed position update is reported and the loop moves on to the next row. Rows
                ' saved before the failure stay in the database.
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Speichern der Position!")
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                End Try

                rowAN.Activated = False
                rowAN.Selected = False

            Next
        End Using

        iBS_SetStatusText("Speichern Ende...")
        Refresh()
        ' The stored total is what can afterwards be spread as a levy over all or selected
        ' positions, as the confirmation text describes.
        ABGABESUMME = wGPSUM
        Close()
    End Sub

    ''' <summary>
    ''' Recomputes only the active row: NEU_ = (GP__ − GPAB) / LVME, rounded to two decimals away
    ''' from zero. Example: GP 100, GPAB 10, LVME 7 gives 90 / 7 = 12.857…, shown as 12.86.
    ''' </summary>
    Public Sub L_RECHNEN()
        Dim wGP As Decimal = 0
        Dim wGPAB As Decimal = 0
        Dim wNEU As Decimal = 0
        Dim wLVME As Decimal = 0
        ' An empty deduction clears NEU_ and leaves the GES_AB total unchanged.
        If OZANZ.ActiveRow.Cells("GPAB").Value = Nothing Then
            OZANZ.ActiveRow.Cells("NEU_").Value = ""
        Else
            Try
                ' Cell values are converted implicitly. If a conversion fails, GP counts as 0.
                wGP = OZANZ.ActiveRow.Cells("GP__").Value
            Catch ex As Exception
                wGP = 0
            End Try
            Try
                wGPAB = OZANZ.ActiveRow.Cells("GPAB").Value
            Catch ex As Exception
                wGPAB = 0
            End Try
            If wGPAB = 0 Then
                OZANZ.ActiveRow.Cells("NEU_").Value = ""
            Else
                ' A deduction larger than the total price only triggers a warning. The calculation
                ' still runs and then yields a negative unit price, e.g. GP 50, GPAB 80, LVME 2
                ' gives −15.00.
                If wGPAB > wGP Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Verteilungsbetrag ist größer als der GP der Position")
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

                End If
                ' A missing, unconvertible or zero quantity is treated as 1, so the result is then
                ' the whole remaining total instead of a division by zero.
                Try
                    wLVME = OZANZ.ActiveRow.Cells("LVME").Value
                Catch ex As Exception
                    wLVME = 1
                End Try
                If wLVME = 0 Then
                    wLVME = 1
                End If
                wNEU = Round(((wGP - wGPAB) / wLVME), 2, MidpointRounding.AwayFromZero)
                OZANZ.ActiveRow.Cells("NEU_").Value = wNEU.ToString("###,###,###,##0.00")

                Dim wGPSUM As Decimal = 0
                Dim wvs_01 As Decimal = 0

                ' The total is rebuilt from every row on each call rather than adjusted by the
                ' change. Rows whose GPAB cannot be read are skipped silently.
                For Each rowAN As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

                    Try
                        If rowAN.Cells("GPAB").Value = Nothing Then
                        Else
                            wvs_01 = iBSDec(rowAN.Cells("GPAB").Value)
                            wGPSUM = wGPSUM + wvs_01
                        End If
                    Catch ex As Exception

                    End Try

                Next
                GES_AB.Value = wGPSUM.ToString("###,###,##0.00") & " €"

            End If

        End If

    End Sub




    Private Sub L_OZ_LESEN()


        ' The wait cursor is set here and is not restored in this method.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                ' Selects the positions whose OZ sorts above the fixed comparison string and whose
                ' KZ_STUFE flag is false, with the largest calculated total first.
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' The KZ_STUFE boolean parameter is added through the helper, after the three
                ' others, so that it matches the fourth placeholder.
                MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                cmd.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable()
                daKABPOS.Fill(dtKABPOS)

                ' With no hits, HITS is set to 0 and the method returns without calling L_PB_ANZ.
                If dtKABPOS.Rows.Count = 0 Then
                    HITS = 0
                    Exit Sub
                End If
                HITS = dtKABPOS.Rows.Count
                L_PB_ANZ("EIN", HITS)
            Catch ex As Exception
                Dim fehler As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End Using

    End Sub

End Class
