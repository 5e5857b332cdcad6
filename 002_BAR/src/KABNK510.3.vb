' Writes subtotal rows into dtPOS for up to four nested group levels, and lets the user edit
' position quantities in the OZANZ grid, saving them to KABPOS. L_GR120, L_GR130 and L_GR140 copy
' the current keys for levels 2 to 4 from BAR_Global into start_s2 to start_s4. L_GR210 to L_GR240
' each add one "***Summe:" row for their level from the gp1 to gp4 accumulators, then zero the
' accumulators of that level and every lower level. The grid handlers skip rows marked "T" and
' keep the focus on the LEME column. After an edit, the entered quantity is compared with FP_MENGE
' in KABPOS and written back only when it differs; two of the handlers do nothing while
' StartMerker is True.
Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Deklarationen "

#End Region

#Region " Gruppierkram "

    ''' <summary>
    ''' Emits the level-1 subtotal row. The label joins the keys of all filled higher levels with
    ''' dots, outermost first: start_s3 "A", start_s2 "B" and start_s1 "C", with start_s4 and
    ''' start_s5 empty, give "***Summe: A.B.C". start_s1 is overwritten with that joined text. The
    ''' label is built from start_s2 to start_s5 as they stand, so this must run before L_GR120 to
    ''' L_GR140 load the next group's keys.
    ''' </summary>
    Private Sub L_GR210()

        ' An empty level-1 key adds no row and leaves the gp1 accumulators untouched.
        If start_s1 = "" Then Exit Sub
        If start_s5 <> "" Then
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s4 <> "" Then
            start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s3 <> "" Then
            start_s1 = start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s2 <> "" Then
            start_s1 = start_s2 & "." & start_s1
        End If

        Me.drPOS = Me.dtPOS.NewRow

        ' KZST "S" marks the row as a subtotal line.
        Me.drPOS("KZST") = "S"
        Me.drPOS("KURZ") = "***Summe: " & start_s1

        ' Each figure gets thousands grouping and two decimals. The "0,00" check blanks a zero,
        ' but it matches only where the current culture uses a comma as the decimal separator.
        Me.drPOS("LVST") = gp1_sol_std.ToString("###,###,##0.00")
        If Me.drPOS("LVST") = "0,00" Then
            Me.drPOS("LVST") = ""
        End If

        Me.drPOS("GSST") = gp1_ist_std.ToString("###,###,##0.00")
        If Me.drPOS("GSST") = "0,00" Then
            Me.drPOS("GSST") = ""
        End If

        ' DIST is gp1_sol_std minus gp1_ist_std, e.g. 10 - 7.5 gives 2,50; a negative difference
        ' keeps its sign. DIEP below is computed the same way from the eur values.
        Me.drPOS("DIST") = (gp1_sol_std - gp1_ist_std).ToString("###,###,##0.00")
        If Me.drPOS("DIST") = "0,00" Then
            Me.drPOS("DIST") = ""
        End If

        Me.drPOS("LVEP") = gp1_sol_eur.ToString("###,###,##0.00")
        If Me.drPOS("LVEP") = "0,00" Then
            Me.drPOS("LVEP") = ""
        End If

        Me.drPOS("GSEP") = gp1_ist_eur.ToString("###,###,##0.00")
        If Me.drPOS("GSEP") = "0,00" Then
            Me.drPOS("GSEP") = ""
        End If

        Me.drPOS("DIEP") = (gp1_sol_eur - gp1_ist_eur).ToString("###,###,##0.00")
        If Me.drPOS("DIEP") = "0,00" Then
            Me.drPOS("DIEP") = ""
        End If

        Me.dtPOS.Rows.Add(Me.drPOS)

        ' Only level 1 is cleared, so the level 2 to 4 totals keep accumulating across level-1
        ' groups.
        gp1_sol_eur = 0
        gp1_ist_eur = 0
        gp1_sol_std = 0
        gp1_ist_std = 0

    End Sub
#End Region
#Region " Gruppierkram "

    ''' <summary>
    ''' Takes the level-2 key of the current record; L_GR130 and L_GR140 do the same for levels 3
    ''' and 4.
    ''' </summary>
    Private Sub L_GR120()

        start_s2 = BAR_Global.G_ST2

    End Sub
#End Region
#Region " Gruppierkram "

    ''' <summary>
    ''' Level-2 subtotal, built like L_GR210 but with the label ending at start_s2: start_s4 "X",
    ''' start_s3 "Y" and start_s2 "Z" give "X.Y.Z".
    ''' </summary>
    Private Sub L_GR220()

        If start_s2 = "" Then Exit Sub
        If start_s5 <> "" Then
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s4 <> "" Then
            start_s2 = start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s3 <> "" Then
            start_s2 = start_s3 & "." & start_s2
        ElseIf start_s2 <> "" Then
            start_s2 = start_s2
        End If

        Me.drPOS = Me.dtPOS.NewRow

        Me.drPOS("KZST") = "S"
        Me.drPOS("KURZ") = "***Summe: " & start_s2

        Me.drPOS("LVST") = gp2_sol_std.ToString("###,###,##0.00")
        If Me.drPOS("LVST") = "0,00" Then
            Me.drPOS("LVST") = ""
        End If

        Me.drPOS("GSST") = gp2_ist_std.ToString("###,###,##0.00")
        If Me.drPOS("GSST") = "0,00" Then
            Me.drPOS("GSST") = ""
        End If

        Me.drPOS("DIST") = (gp2_sol_std - gp2_ist_std).ToString("###,###,##0.00")
        If Me.drPOS("DIST") = "0,00" Then
            Me.drPOS("DIST") = ""
        End If

        Me.drPOS("LVEP") = gp2_sol_eur.ToString("###,###,##0.00")
        If Me.drPOS("LVEP") = "0,00" Then
            Me.drPOS("LVEP") = ""
        End If

        Me.drPOS("GSEP") = gp2_ist_eur.ToString("###,###,##0.00")
        If Me.drPOS("GSEP") = "0,00" Then
            Me.drPOS("GSEP") = ""
        End If

        Me.drPOS("DIEP") = (gp2_sol_eur - gp2_ist_eur).ToString("###,###,##0.00")
        If Me.drPOS("DIEP") = "0,00" Then
            Me.drPOS("DIEP") = ""
        End If

        Me.dtPOS.Rows.Add(Me.drPOS)

        ' gp1 is cleared here as well, so a level-1 total not yet written by L_GR210 is lost; the
        ' lower subtotal must be emitted first.
        gp1_sol_eur = 0
        gp1_ist_eur = 0
        gp1_sol_std = 0
        gp1_ist_std = 0

        gp2_sol_eur = 0
        gp2_ist_eur = 0
        gp2_sol_std = 0
        gp2_ist_std = 0

    End Sub
#End Region
#Region " Gruppierkram "

    Private Sub L_GR130()

        start_s3 = BAR_Global.G_ST3

    End Sub
#End Region
#Region " Gruppierkram "

    ''' <summary>
    ''' Level-3 subtotal; only start_s5 and start_s4 can precede start_s3 in the label.
    ''' </summary>
    Private Sub L_GR230()

        If start_s3 = "" Then Exit Sub
        If start_s5 <> "" Then
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        ElseIf start_s4 <> "" Then
            start_s3 = start_s4 & "." & start_s3
        ElseIf start_s3 <> "" Then
            start_s3 = start_s3
        End If

        Me.drPOS = Me.dtPOS.NewRow

        Me.drPOS("KZST") = "S"
        Me.drPOS("KURZ") = "***Summe: " & start_s3

        Me.drPOS("LVST") = gp3_sol_std.ToString("###,###,##0.00")
        If Me.drPOS("LVST") = "0,00" Then
            Me.drPOS("LVST") = ""
        End If

        Me.drPOS("GSST") = gp3_ist_std.ToString("###,###,##0.00")
        If Me.drPOS("GSST") = "0,00" Then
            Me.drPOS("GSST") = ""
        End If

        Me.drPOS("DIST") = (gp3_sol_std - gp3_ist_std).ToString("###,###,##0.00")
        If Me.drPOS("DIST") = "0,00" Then
            Me.drPOS("DIST") = ""
        End If

        Me.drPOS("LVEP") = gp3_sol_eur.ToString("###,###,##0.00")
        If Me.drPOS("LVEP") = "0,00" Then
            Me.drPOS("LVEP") = ""
        End If

        Me.drPOS("GSEP") = gp3_ist_eur.ToString("###,###,##0.00")
        If Me.drPOS("GSEP") = "0,00" Then
            Me.drPOS("GSEP") = ""
        End If

        Me.drPOS("DIEP") = (gp3_sol_eur - gp3_ist_eur).ToString("###,###,##0.00")
        If Me.drPOS("DIEP") = "0,00" Then
            Me.drPOS("DIEP") = ""
        End If

        Me.dtPOS.Rows.Add(Me.drPOS)

        ' Clears levels 1 to 3 so that all nested groups restart together with the new level-3
        ' group.
        gp1_sol_eur = 0
        gp1_ist_eur = 0
        gp1_sol_std = 0
        gp1_ist_std = 0

        gp2_sol_eur = 0
        gp2_ist_eur = 0
        gp2_sol_std = 0
        gp2_ist_std = 0

        gp3_sol_eur = 0
        gp3_ist_eur = 0
        gp3_sol_std = 0
        gp3_ist_std = 0

    End Sub
#End Region
#Region " Gruppierkram "

    Private Sub L_GR140()

        start_s4 = BAR_Global.G_ST4

    End Sub
#End Region
#Region " Gruppierkram "

    ''' <summary>
    ''' Level-4 subtotal; only start_s5 can be prefixed. Afterwards every accumulator from gp1 to
    ''' gp4 is zero.
    ''' </summary>
    Private Sub L_GR240()

        If start_s4 = "" Then Exit Sub
        If start_s5 <> "" Then
            start_s4 = start_s5 & "." & start_s4
        ElseIf start_s4 <> "" Then
            start_s4 = start_s4
        End If

        Me.drPOS = Me.dtPOS.NewRow

        Me.drPOS("KZST") = "S"
        Me.drPOS("KURZ") = "***Summe: " & start_s4

        Me.drPOS("LVST") = gp4_sol_std.ToString("###,###,##0.00")
        If Me.drPOS("LVST") = "0,00" Then
            Me.drPOS("LVST") = ""
        End If

        Me.drPOS("GSST") = gp4_ist_std.ToString("###,###,##0.00")
        If Me.drPOS("GSST") = "0,00" Then
            Me.drPOS("GSST") = ""
        End If

        Me.drPOS("DIST") = (gp4_sol_std - gp4_ist_std).ToString("###,###,##0.00")
        If Me.drPOS("DIST") = "0,00" Then
            Me.drPOS("DIST") = ""
        End If

        Me.drPOS("LVEP") = gp4_sol_eur.ToString("###,###,##0.00")
        If Me.drPOS("LVEP") = "0,00" Then
            Me.drPOS("LVEP") = ""
        End If

        Me.drPOS("GSEP") = gp4_ist_eur.ToString("###,###,##0.00")
        If Me.drPOS("GSEP") = "0,00" Then
            Me.drPOS("GSEP") = ""
        End If

        Me.drPOS("DIEP") = (gp4_sol_eur - gp4_ist_eur).ToString("###,###,##0.00")
        If Me.drPOS("DIEP") = "0,00" Then
            Me.drPOS("DIEP") = ""
        End If

        Me.dtPOS.Rows.Add(Me.drPOS)

        gp1_sol_eur = 0
        gp1_ist_eur = 0
        gp1_sol_std = 0
        gp1_ist_std = 0

        gp2_sol_eur = 0
        gp2_ist_eur = 0
        gp2_sol_std = 0
        gp2_ist_std = 0

        gp3_sol_eur = 0
        gp3_ist_eur = 0
        gp3_sol_std = 0
        gp3_ist_std = 0

        gp4_sol_eur = 0
        gp4_ist_eur = 0
        gp4_sol_std = 0
        gp4_ist_std = 0

    End Sub
#End Region

    ''' <summary>
    ''' Activating a cell in a row whose KZST is "T" moves on to the row below and opens its LEME
    ''' cell for input.
    ''' </summary>
    Private Sub OZANZ_AfterCellActivate(ByVal sender As Object, ByVal e As EventArgs) Handles OZANZ.AfterCellActivate
        If Me.StartMerker = True Then Exit Sub

        If Me.OZANZ.ActiveRow.Cells("KZST").Value = "T" Then
            Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, True, True)
            Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Me.OZANZ.ActiveRow.Cells("LEME").Activated = True
        End If


    End Sub

    ''' <summary>
    ''' Parses LEME, shows it with three decimals, and reads the KABPOS row for the active row's
    ''' OZ__. FP_MENGE is saved only when it differs from the entered value.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles OZANZ.AfterExitEditMode
        If Me.StartMerker = True Then Exit Sub

        Dim nmbr As Decimal
        Dim cmd As Odbc.OdbcCommand

        ' A row without OZ__ has no KABPOS position, so the edited cell is cleared. If reading the
        ' cell throws, the cell is cleared and nothing is saved.
        Try
            If Me.OZANZ.ActiveRow.Cells("OZ__").Value = "" Then
                Me.OZANZ.ActiveCell.Value = ""
            End If
        Catch ex As Exception
            Me.OZANZ.ActiveCell.Value = ""
            Exit Sub
        End Try

        ' An empty cell ends the handler, so clearing the quantity never writes to KABPOS.
        If Me.OZANZ.ActiveCell.Value = "" Then Exit Sub

        ' nmbr stays 0 for every column except LEME. For such a column, the comparison below runs
        ' with 0 and a nonzero FP_MENGE is set to 0.
        nmbr = 0

        Select Case Me.OZANZ.ActiveCell.Column.Key

            ' Only LEME is parsed; text that fails to parse leaves the stored quantity unchanged.
            Case "LEME"

                Try
                    nmbr = CDec(Me.OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    Exit Sub
                Finally
                End Try

        End Select

        Try
            ' A value of 0 keeps the typed text. Any other number is rewritten with three
            ' decimals, e.g. 1234.5 becomes "1.234,500" under a comma-decimal culture.
            If nmbr = 0 Then
            Else
                Me.OZANZ.ActiveCell.Value = nmbr.ToString("###,###,##0.000")
            End If
        Catch ex As Exception
            Me.OZANZ.ActiveCell.Value = ""
        End Try

        cmd = New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' ODBC binds "?" placeholders by position, so FIRMA, PROJEKT and OZ must be added
                ' in this order.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Me.OZANZ.ActiveRow.Cells("OZ__").Value

                .CommandType = CommandType.Text
            End With

            Me.daKABPOS1.SelectCommand = cmd

            ' A new table is used each time, so Update only sees the row just read.
            Me.dtKABPOS1 = New DataTable
            Me.daKABPOS1.Fill(Me.dtKABPOS1)

            ' Rows(0) throws when no KABPOS row matches; the Catch then ends the handler without
            ' saving. An unchanged quantity also ends it, with no database write.
            If nmbr = GL.iBSDec(Me.dtKABPOS1.Rows(0).Item("FP_MENGE")) Then
                Exit Sub
            Else
                If nmbr = 0 Then
                    Me.dtKABPOS1.Rows(0).Item("FP_MENGE") = 0
                Else
                    Me.dtKABPOS1.Rows(0).Item("FP_MENGE") = nmbr
                End If
            End If

        Catch ex As Exception
            Exit Sub
        Finally
        End Try


        Try
            ' Only SelectCommand is set here, so the write-back depends on daKABPOS1 already
            ' having an update command.
            Me.daKABPOS1.Update(Me.dtKABPOS1)
        Catch ex As Exception
            ' On failure, the exception is handed to GL.Fehlermeldung together with a stack trace
            ' that carries source file information.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Up, Down, PageUp, PageDown and Enter move the active row and are marked handled, so the grid
    ''' does not process them again. Right, Left, End and Home fall through to the grid's default
    ''' behaviour.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        Select Case e.KeyValue
            Case 38 'Pfeil hoch
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40 'Pfeil runter
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 39 'Pfeil rechts

            Case 37 'Pfeil links

            Case 34 'Bild runter
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case 33 'Bild hoch
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case 13 'Eingabe
                Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 35 'End
            Case 36 'Pos1

        End Select

        ' Whatever key was pressed, the LEME cell of the active row is activated and put into edit
        ' mode. MYROW is used unchecked, so an active row is expected.
        Dim MYROW As Infragistics.Win.UltraWinGrid.UltraGridRow


        MYROW = Me.OZANZ.ActiveRow
        Me.OZANZ.ActiveCell = MYROW.Cells("LEME")

        Me.OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

    End Sub

End Class
