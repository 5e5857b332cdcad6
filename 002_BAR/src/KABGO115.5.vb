' Saves edits made in the active row of the BIANZ grid to the KABGOZ table and recalculates the
' totals shown in the grid. L_BIANZ_UP reads the KOM cell, then the PRO cell, then the unit price,
' and hands off to L_BIANZ_KOM or L_BIANZ_NL through the form fields bieter_ko and bieter_nl,
' which it sets before each call. Each path commits the active row before it reads cells. All
' statements run on cnnPGMKAIBS and select records by the global company, project and trade plus
' the sub number taken from the row's INR cell.
Imports GL.Extensions
Imports Infragistics.Win
Imports System.Data.Odbc

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Selektierte Zeile"

#Region "BIANZ"
    ''' <summary>
    ''' The checks run in a fixed order. A non-empty KOM cell is saved, and the method carries on. A
    ''' non-empty PRO cell triggers a full repricing and then returns, so the unit-price path below
    ''' runs only when PRO is empty.
    ''' </summary>
    Private Sub L_BIANZ_UP()
        Try
            ' Any exception here, such as a missing active row, is swallowed so that the PRO check
            ' still runs.
            If (BIANZ.ActiveRow.Cells("KOM").Text) = "" Then
            Else
                bieter_ko = GL.iBSStr(BIANZ.ActiveRow.Cells("KOM").Text).Trim
                L_BIANZ_KOM()
            End If
        Catch ex As Exception
        End Try
        Try
            If (BIANZ.ActiveRow.Cells("PRO").Text) = "" Then
            Else
                bieter_nl = GL.iBSDec(BIANZ.ActiveRow.Cells("PRO").Text)
                ' A negative percentage is stored as its absolute value, so an entry of -5 is
                ' written back as "5.00" and used as 5.
                If (bieter_nl < 0) Then
                    bieter_nl = bieter_nl * -1
                End If
                BIANZ.ActiveRow.Cells("PRO").Value = GL.iBSDec(bieter_nl).ToString("##0.00")
                L_BIANZ_NL()
                ' This return keeps the unit-price path below from overwriting the prices that
                ' L_BIANZ_NL just recalculated.
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Dim Menge As Decimal
        Try
            ' If LVM cannot be read, nothing is written to the database or the grid.
            Menge = GL.iBSDec(BIANZ.ActiveRow.Cells("LVM").Value)
        Catch ex As Exception
            Exit Sub
        End Try

        'Aktion (Close Afterrowupdate)
        BIANZ.PerformAction(UltraWinGrid.UltraGridAction.CommitRow, False, False)

        'Variablen belegen
        Dim EP As Decimal = 0
        Dim GP As Decimal = 0
        Dim GPSum As Decimal = 0
        Dim Menge1 As Decimal = GL.iBSDec(BIANZ.ActiveRow.Cells("LVM").Value)
        Dim POA As String = BIANZ.ActiveRow.Cells("POA").Value
        Dim Sub_ As Integer = GL.iBSInt(BIANZ.ActiveRow.Cells("INR").Value)


        'Variablen aktualisieren
        'EP-Phase
        Try
            ' EP is read from the edited cell when the edited column is EP_. For any other column EP
            ' is taken from the row's EP_ cell, and that value is what the update below writes.
            Select Case BIANZ.ActiveCell.Column.Key

                ' A non-numeric entry in EP_ is saved as 0 rather than cancelling the update.
                Case Is = "EP_"
                    Try
                        Try
                            EP = CDec(BIANZ.ActiveCell.Value)
                        Catch ex As Exception
                            EP = 0
                        End Try
                    Finally
                    End Try

                Case Else
                    EP = GL.iBSDec(BIANZ.ActiveRow.Cells("EP_").Value)

            End Select
        Catch ex As Exception
            Exit Sub
        End Try


        'EP in Datenbank aktualisieren
        Dim cmdUpdate As New OdbcCommand
        Try
            cmdUpdate.Connection = cnnPGMKAIBS
            ' The statement is run through the adapter's Fill, which executes SelectCommand; the
            ' DataTable it fills is not read afterwards in this method.
            cmdUpdate.CommandText = "UPDATE KABGOZ SET EP = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? AND OZ = ?"

            cmdUpdate.Parameters.Add("EP", OdbcType.Decimal).Value = EP
            cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUpdate.Parameters.Add("GEWERK", OdbcType.Char).Value = BAR_Global.GEWERK_NR
            cmdUpdate.Parameters.Add("SUB", OdbcType.Int).Value = Sub_
            cmdUpdate.Parameters.Add("OZ", OdbcType.Char).Value = BIANZ.ActiveRow.Cells("OZ_").Value
            cmdUpdate.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmdUpdate
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            ' A failure is passed to GL.Fehlermeldung with the stack trace and the exception. The
            ' method then returns, leaving GP_, SSU and SUM unchanged.
            Dim st As New System.Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdUpdate.Dispose()
        End Try

        'GP - Aktualisieren
        BIANZ.ActiveRow.Cells("EP_").Value = EP.ToString("###,###,##0.00")

        ' GP_ is recalculated only for rows with an empty POA, rounding half away from zero; for
        ' example EP 1.25 and LVM 0.5 give 0.625, shown as "0.63". Rows with a POA value end here,
        ' so no sums are refreshed.
        If BIANZ.ActiveRow.Cells("POA").Value = "" Then
            GP = (EP * Menge1)
            GP = Math.Round(GP, 2, MidpointRounding.AwayFromZero)
            BIANZ.ActiveRow.Cells("GP_").Value = GP.ToString("###,###,##0.00")
        Else
            Exit Sub
        End If

#Region "Kopfsumme"
        Dim strSSU As String = ""
        Dim strSSUOld As String = ""
        Dim SU As Decimal = 0

        Dim SSU As Decimal = 0
        ' Sub_ was read from the active row's INR, so this outer test always holds. The inner INR
        ' test is what limits the sums to child rows of the same sub.
        For Each BANZR As UltraWinGrid.UltraGridRow In BIANZ.Rows

            If Sub_ = GL.iBSInt(BIANZ.ActiveRow.Cells("INR").Value) Then
                For Each BUP As UltraWinGrid.UltraGridChildBand In BANZR.ChildBands
                    For Each BANR As UltraWinGrid.UltraGridRow In BUP.Rows
                        ' A child row whose cells are missing or cannot be converted is skipped
                        ' silently and adds nothing to the sums.
                        Try
                            If Sub_ = GL.iBSInt(BANR.Cells("INR").Value) Then
                                GP = GL.iBSDec(BANR.Cells("GP_").Value)
                                SU = SU + GP

                                ' SSU is a running subtotal that restarts whenever STU differs
                                ' from the previous matching row's STU. For example, STU values A,
                                ' A, B with GP 10, 20, 5 give SSU 10, 30, 5, and SU becomes 35.
                                strSSU = CStr(BANR.Cells("STU").Value)
                                If strSSU = strSSUOld Then
                                    SSU = SSU + GP
                                    BANR.Cells("SSU").Value = SSU.ToString("###,###,##0.00")
                                Else
                                    SSU = GP
                                    strSSUOld = strSSU
                                    BANR.Cells("SSU").Value = SSU.ToString("###,###,##0.00")
                                End If

                            End If
                        Catch ex As Exception
                        End Try

                    Next
                Next
            End If
        Next
#End Region

        ' Only the first top-level row with a matching INR receives the sub total in SUM.
        For Each BANR As UltraWinGrid.UltraGridRow In BIANZ.Rows
            Try
                If Sub_ = GL.iBSInt(BANR.Cells("INR").Value) Then
                    BANR.Cells("SUM").Value = SU.ToString("###,###,##0.00")
                    'SUMME in Datenbank aktualisieren
                    Exit For
                End If
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim FM As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        Next

        ' The parameters are cleared because ODBC binds "?" placeholders by position, so the six
        ' EP parameters would misalign with this five-placeholder statement.
        cmdUpdate.Parameters.Clear()
        Try
            cmdUpdate.Connection = cnnPGMKAIBS
            ' No OZ condition is used here, so every KABGOZ record of the sub receives the same
            ' SUMME.
            cmdUpdate.CommandText = "UPDATE KABGOZ SET SUMME = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"

            cmdUpdate.Parameters.Add("SUMME", OdbcType.Decimal).Value = SU
            cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUpdate.Parameters.Add("GEWERK", OdbcType.Char).Value = BAR_Global.GEWERK_NR
            cmdUpdate.Parameters.Add("SUB", OdbcType.Int).Value = Sub_

            cmdUpdate.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmdUpdate
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdUpdate.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Stores bieter_nl as NL_P for every record of the active row's sub. It then recalculates EP_,
    ''' GP_ and SSU for each matching child row from its EPO value, and writes the new sub total to
    ''' SUM and to SUMME.
    ''' </summary>
    Private Sub L_BIANZ_NL()
        'Aktion (Close Afterrowupdate)
        BIANZ.PerformAction(UltraWinGrid.UltraGridAction.CommitRow, False, False)

        Dim Sub_ As Integer = GL.iBSInt(BIANZ.ActiveRow.Cells("INR").Value)

        Dim strStmt As String
        'NL_P in Datenbank aktualisieren 

        Dim cmdUpdate As New OdbcCommand
        Try
            cmdUpdate.Connection = cnnPGMKAIBS
            strStmt = "UPDATE KABGOZ SET NL_P = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
            cmdUpdate.CommandText = strStmt

            cmdUpdate.Parameters.Add("NL_P", OdbcType.Decimal).Value = bieter_nl
            cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUpdate.Parameters.Add("GEWERK", OdbcType.Char).Value = BAR_Global.GEWERK_NR
            cmdUpdate.Parameters.Add("SUB", OdbcType.Int).Value = Sub_
            cmdUpdate.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmdUpdate
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdUpdate.Dispose()
        End Try

        'Variablen belegen
        Dim EP As Decimal = 0
        Dim GP As Decimal = 0
        Dim GPSS As Decimal = 0
        Dim Menge As Decimal = 0
        Dim SSU As Decimal = 0
        Dim strPOA As String = ""
        Dim strSSU As String = ""
        Dim strSSUOld As String = ""

        For Each BANZR As UltraWinGrid.UltraGridRow In BIANZ.Rows

            ' This test compares the active row with itself, so the child bands of every top-level
            ' row are scanned. The INR test inside filters the rows.
            If Sub_ = GL.iBSInt(BIANZ.ActiveRow.Cells("INR").Value) Then
                For Each BUP As UltraWinGrid.UltraGridChildBand In BANZR.ChildBands
                    For Each BANR As UltraWinGrid.UltraGridRow In BUP.Rows
                        strPOA = CStr(BANR.Cells("POA").Value)
                        ' These reads sit outside the inner Try, so an exception here is not
                        ' swallowed and leaves the method.
                        Menge = GL.iBSDec(BANR.Cells("LVM").Value)
                        Try
                            If Sub_ = GL.iBSInt(BANR.Cells("INR").Value) Then
                                EP = GL.iBSDec(BANR.Cells("EPO").Value)
                                ' The reduced price is EPO minus bieter_nl percent, rounded to
                                ' cents half away from zero. For example, EPO 10.01 at 5 gives
                                ' 10.01 - 0.5005 = 9.5095, shown as "9.51".
                                EP = Math.Round(EP - ((EP * bieter_nl) / 100), 2, MidpointRounding.AwayFromZero)
                                BANR.Cells("EP_").Value = EP.ToString("###,###,##0.00")
                                ' Rows with a POA value keep their existing GP_, but that value is
                                ' still read below and added to GPSS and SSU.
                                If strPOA = "" Then
                                    GP = (EP * Menge)
                                    GP = Math.Round(GP, 2, MidpointRounding.AwayFromZero)
                                    BANR.Cells("GP_").Value = GP.ToString("###,###,##0.00")
                                End If
                                ' GP is reread from the formatted cell so that POA rows and
                                ' recalculated rows are summed the same way.
                                GP = GL.iBSDec(BANR.Cells("GP_").Value)
                                GPSS = GPSS + GP

                                strSSU = CStr(BANR.Cells("STU").Value)
                                If strSSU = strSSUOld Then
                                    SSU = SSU + GP
                                    BANR.Cells("SSU").Value = SSU.ToString("###,###,##0.00")
                                Else
                                    SSU = GP
                                    strSSUOld = strSSU
                                    BANR.Cells("SSU").Value = SSU.ToString("###,###,##0.00")
                                End If


                            End If
                        Catch ex As Exception
                        End Try

                    Next
                Next
            End If
        Next
        ' As in L_BIANZ_UP, only the first top-level row of the sub shows the total in SUM.
        For Each BANR As UltraWinGrid.UltraGridRow In BIANZ.Rows
            Try
                If Sub_ = GL.iBSInt(BANR.Cells("INR").Value) Then
                    BANR.Cells("SUM").Value = GPSS.ToString("###,###,##0.00")
                    'SUMME in Datenbank aktualisieren
                    Exit For
                End If
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim FM As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        Next

        cmdUpdate.Parameters.Clear()
        Try
            cmdUpdate.Connection = cnnPGMKAIBS
            cmdUpdate.CommandText = "UPDATE KABGOZ SET SUMME = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"

            ' GPSS holds the sum of GP_ over all matching child rows, including POA rows whose GP_
            ' was not recalculated.
            cmdUpdate.Parameters.Add("SUMME", OdbcType.Decimal).Value = GPSS
            cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUpdate.Parameters.Add("GEWERK", OdbcType.Char).Value = BAR_Global.GEWERK_NR
            cmdUpdate.Parameters.Add("SUB", OdbcType.Int).Value = Sub_

            cmdUpdate.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmdUpdate
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdUpdate.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes bieter_ko to KOM for the single record identified by the active row's OZ_ and INR.
    ''' Unlike the other updates, it runs the statement with ExecuteNonQuery.
    ''' </summary>
    Private Sub L_BIANZ_KOM()
        'Aktion (Close Afterrowupdate)
        BIANZ.PerformAction(UltraWinGrid.UltraGridAction.CommitRow, False, False)

        'Variablen belegen
        Dim OZ As String = GL.iBSStr(BIANZ.ActiveRow.Cells("OZ_").Value)
        Dim Sub_ As Integer = GL.iBSInt(BIANZ.ActiveRow.Cells("INR").Value)

        'KOM in Datenbank aktualisieren
        Dim cmdUpdate As New OdbcCommand
        Try
            cmdUpdate.Connection = cnnPGMKAIBS
            cmdUpdate.CommandText = "UPDATE KABGOZ SET KOM = ? WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"

            ' bieter_ko must be set before this call; L_BIANZ_UP sets it to the trimmed KOM text.
            cmdUpdate.Parameters.Add("KOM", OdbcType.Char).Value = bieter_ko
            cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUpdate.Parameters.Add("GEWERK", OdbcType.Char).Value = BAR_Global.GEWERK_NR
            cmdUpdate.Parameters.Add("OZ", OdbcType.Char).Value = OZ
            cmdUpdate.Parameters.Add("SUB", OdbcType.Int).Value = Sub_

            cmdUpdate.CommandType = CommandType.Text

            cmdUpdate.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            ' On failure the KOM cell keeps the new text even though the database still holds the
            ' old value.
            Exit Sub
        Finally
            cmdUpdate.Dispose()
        End Try

    End Sub
#End Region

#End Region

End Class
