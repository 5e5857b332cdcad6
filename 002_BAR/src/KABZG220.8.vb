' Handles events of the KAANZ grid in the KABZG220 form, where amounts are entered per row in the
' columns GEM, BGA, AGA and WUA. When the user leaves edit mode in one of these columns, the
' amount becomes a factor. The factor is the amount over the row's NET value plus the amounts of
' the columns before it. It is written as text to the ZFANZ row with the same NUMMER, and
' L_RECHNEN then runs. The activation and key handlers keep the cursor on those four columns, and
' SUM or a page key lands on GEM in edit mode. The edit and activation handlers do nothing while
' StartMerker is True.
Imports GL
Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KAANZ_AfterExitEditMode(sender As Object, e As EventArgs) _
        Handles KAANZ.AfterExitEditMode
        ' While StartMerker is True, leaving a cell triggers no factor update and no L_RECHNEN.
        If StartMerker = True Then Exit Sub
        ' With no active cell, reading Column.Key throws a NullReferenceException, which is caught
        ' here to exit quietly.
        Try
            If KAANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        ' All five values default to 0. Each case fills only the ones its formula needs.
        Dim NetSumEK, GEM, BGA, WUA, AGA As Decimal
        Select Case KAANZ.ActiveCell.Column.Key
            Case "GEM" 'Eingabe Gemeinkosten
            ' NET is converted implicitly from the cell's Object value. A value that can't become
            ' Decimal lands in the catch.
            Try
                NetSumEK = KAANZ.ActiveRow.Cells("NET").Value
            Catch ex21 As Exception
                ' The dialog text is built item by item in ASKText, and only T0 and B0 carry text.
                ' After the dialog, NET is set to 0 and the handler exits without touching ZFANZ
                ' or calling L_RECHNEN.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Betragseingabe möglich. Die Nettosumme ist Null!")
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
                KAANZ.ActiveRow.Cells("NET").Value = 0
                Exit Sub
            End Try
            Try
                ' The edited value goes through iBSDec. Any failure counts as 0, so clearing the
                ' cell gives a factor of exactly 1 when NET is nonzero.
                GEM = iBSDec(KAANZ.ActiveCell.Value)
            Catch ex22 As Exception
                GEM = 0.0
            End Try
            Dim ZF As Decimal
            ' Decimal division by zero throws, hence the guard. With NET = 0, ZF keeps its default
            ' 0 and that 0 is written to ZFANZ.
            If NetSumEK <> 0 Then
                ' Example: NET 1000 and GEM 150 give 1 + 150/1000 = 1.15, which is rounded to six
                ' places with midpoints away from zero.
                ZF = Math.Round(1 + GEM / NetSumEK, 6, MidpointRounding.AwayFromZero)
            End If
            Try
                ' Only the first ZFANZ row whose NUMMER equals the active row's NUMMER is updated.
                ' If none matches, nothing is written, but L_RECHNEN still runs.
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ZFANZ.Rows
                    If row.Cells("NUMMER").Value = KAANZ.ActiveRow.Cells("NUMMER").Value Then
                        ' The factor is stored as a formatted string with six decimals. The
                        ' separators follow the current culture.
                        row.Cells("ZFAK").Value = ZF.ToString("###,###,##0.000000")
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' A Fehlermeldung is created with the current stack trace and the exception. The
                ' handler then returns before L_RECHNEN.
                Dim FEHLERMELDUNG As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
            ' L_RECHNEN is reached only after the ZFANZ loop has finished without an exception.
            Call L_RECHNEN()
            Case "BGA" 'Eingabe Beschaffungsgemeinkostenkosten
            Try
                NetSumEK = KAANZ.ActiveRow.Cells("NET").Value
            Catch ex21 As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Betragseingabe möglich. Die Nettosumme ist Null!")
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
                KAANZ.ActiveRow.Cells("NET").Value = 0
                Exit Sub
            End Try
            Try
                ' GEM is read straight from the cell without iBSDec. A failed conversion counts as
                ' 0.
                GEM = KAANZ.ActiveRow.Cells("GEM").Value
            Catch ex20 As Exception
                GEM = 0.0
            End Try
            Try
                BGA = iBSDec(KAANZ.ActiveCell.Value)
            Catch ex23 As Exception
                BGA = 0.0
            End Try
                Dim ZF As Decimal
                ' The base is NET plus GEM, so a zero NET still gives a factor when GEM is
                ' nonzero.
                If NetSumEK + GEM <> 0 Then
                    ' Example: NET 1000, GEM 150 and BGA 115 give 1 + 115/1150 = 1.1.
                    ZF = Math.Round(1 + BGA / (NetSumEK + GEM), 6, MidpointRounding.AwayFromZero)
                End If
                Try
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ZFANZ.Rows
                        If row.Cells("NUMMER").Value = KAANZ.ActiveRow.Cells("NUMMER").Value Then
                            ' The BGA factor goes to the BGK column of the matching ZFANZ row.
                            row.Cells("BGK").Value = ZF.ToString("###,###,##0.000000")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    Dim FEHLERMELDUNG As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                    Exit Sub
                End Try
                Call L_RECHNEN()
            Case "AGA" 'Eingabe Allgemeine Gemeinkosten
            Try
                NetSumEK = KAANZ.ActiveRow.Cells("NET").Value
            Catch ex21 As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Betragseingabe möglich. Die Nettosumme ist Null!")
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
                KAANZ.ActiveRow.Cells("NET").Value = 0
                Exit Sub
            End Try
            Try
                GEM = KAANZ.ActiveRow.Cells("GEM").Value
            Catch ex20 As Exception
                GEM = 0.0
            End Try
            Try
                BGA = KAANZ.ActiveRow.Cells("BGA").Value
            Catch ex20 As Exception
                BGA = 0.0
            End Try
                Try
                    AGA = iBSDec(KAANZ.ActiveCell.Value)
                Catch ex23 As Exception
                    AGA = 0.0
                End Try
                Dim ZF As Decimal
                ' The base now adds BGA, so each column's factor is taken on top of the columns
                ' before it.
                If NetSumEK + GEM + BGA <> 0 Then
                    ' Example: NET 1000, GEM 150, BGA 115 and AGA 63.25 give 1 + 63.25/1265 =
                    ' 1.05.
                    ZF = Math.Round(1 + AGA / (NetSumEK + GEM + BGA), 6, MidpointRounding.AwayFromZero)
                End If
                Try
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ZFANZ.Rows
                        If row.Cells("NUMMER").Value = KAANZ.ActiveRow.Cells("NUMMER").Value Then
                            ' The AGA factor goes to the AGK column.
                            row.Cells("AGK").Value = ZF.ToString("###,###,##0.000000")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    Dim FEHLERMELDUNG As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                    Exit Sub
                End Try
                Call L_RECHNEN()
            Case "WUA" 'Eingabe Allgemeine Gemeinkosten
            Try
                NetSumEK = KAANZ.ActiveRow.Cells("NET").Value
            Catch ex21 As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Betragseingabe möglich. Die Nettosumme ist Null!")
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
                KAANZ.ActiveRow.Cells("NET").Value = 0
                Exit Sub
            End Try
            Try
                GEM = KAANZ.ActiveRow.Cells("GEM").Value
            Catch ex20 As Exception
                GEM = 0.0
            End Try
            Try
                BGA = KAANZ.ActiveRow.Cells("BGA").Value
            Catch ex20 As Exception
                BGA = 0.0
            End Try
            Try
                AGA = KAANZ.ActiveRow.Cells("AGA").Value
            Catch ex20 As Exception
                AGA = 0.0
            End Try
            Try
                WUA = iBSDec(KAANZ.ActiveCell.Value)
            Catch ex23 As Exception
                WUA = 0.0
            End Try
                Dim ZF As Decimal
                ' The base for WUA is NET plus GEM, BGA and AGA, each read from its cell with 0 on
                ' failure.
                If NetSumEK + GEM + BGA + AGA <> 0 Then
                    ZF = Math.Round(1 + WUA / (NetSumEK + GEM + BGA + AGA), 6, MidpointRounding.AwayFromZero)
                End If
                Try
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ZFANZ.Rows
                        If row.Cells("NUMMER").Value = KAANZ.ActiveRow.Cells("NUMMER").Value Then
                            ' The WUA factor goes to the WUG column.
                            row.Cells("WUG").Value = ZF.ToString("###,###,##0.000000")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    Dim FEHLERMELDUNG As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                    Exit Sub
                End Try
                Call L_RECHNEN()
        End Select
    End Sub

    Private Sub KAANZ_AfterCellActivate(sender As Object, e As EventArgs) _
        Handles KAANZ.AfterCellActivate
        ' No cell moves happen while StartMerker is True.
        If StartMerker = True Then Exit Sub
        Try
            If KAANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        ' NUMMER and KBEZ are passed over with NextCell. Only GEM, BGA, AGA and WUA open for
        ' editing when activated.
        Select Case KAANZ.ActiveCell.Column.Key
            Case "NUMMER"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
            Case "KBEZ"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
            Case "GEM"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "BGA"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "AGA"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "WUA"
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "SUM"
                ' Reaching SUM moves to the next row and puts its GEM cell into edit mode, so
                ' tabbing runs row by row through the four amount columns.
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                KAANZ.ActiveRow.Cells("GEM").Activated = True
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        End Select
    End Sub

    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles KAANZ.KeyDown
        ' Unlike the other two handlers, this one does not check StartMerker.
        Try
            If KAANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Select Case e.KeyValue
            ' Delete is left to the grid with Handled = False.
            Case 46 'Entf
                e.Handled = False
            Case 38 'Up-Taste
                ' Up, Down and Enter move the cell in KAANZ. Handled = True stops
                ' KAANZ from acting on the key as well.
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case 40 'Down-Taste
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Right, Left and the empty cases below leave Handled at False, so the grid handles
            ' those keys as usual.
            Case 39 'Right-Taste
            Case 37 'Links-Taste
            Case 34 'PgDn-Taste
                ' Page keys move a row in KAANZ and always land on GEM in edit mode.
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                KAANZ.ActiveRow.Cells("GEM").Activated = True
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case 33 'PgUp-Taste
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                KAANZ.ActiveRow.Cells("GEM").Activated = True
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Enter (13) moves on like Down and opens the next cell for editing.
            Case 13
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Escape (27) closes the form.
            Case 27
                Me.Close()
            Case 35
            Case 28
            Case 29
            Case 30
            Case 31
            Case 32
            Case 36
        End Select
    End Sub

End Class
