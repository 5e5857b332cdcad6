' Loads the KABMED row for one address and fills the entry form from it. L_ME_AE91 queries by
' company, project and address. With no row it hands off to L_ME_REB or L_ME_OK. If the row
' belongs to another OZ, it switches the global OZ, re-syncs the grids and reads again. It then
' branches on KZ and FORMEL: "*" rows show their comment, formulas below 91 go through L_FO_ANZ
' and L_ME_AE01, and higher values build TERM from the atab addresses. dtKABMED is shared state,
' so L_ME_AE01 relies on it already holding at least one row.
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' VerbindungsObjecte

    Private Sub L_ME_AE91(ByVal _adr As String)

        Dim cmd As System.Data.Odbc.OdbcCommand

        ' AktuelleAdresse is overwritten from ADRESSE except while B_ADRESSE shows the LB_Adresse
        ' text.
        If B_ADRESSE.Text <> LB_Adresse Then
            AktuelleAdresse = ADRESSE.Value
        End If

        ' With no active grid row, ActiveRow is Nothing and reading Index throws, so the catch
        ' falls back to index 0.
        Try
            AktuellerIndex = MEANZ.ActiveRow.Index
        Catch ex As Exception
            AktuellerIndex = 0
        End Try

        If TERM.Value <> Nothing Then
            L_EIN_INI()
        End If

' Jump target for the re-read after the row's OZ has been made current.
WiederEinlesen:

        cmd = New System.Data.Odbc.OdbcCommand()
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the Add calls must stay in the same
            ' order as FIRMA, PROJEKT, ADRESSE in the SQL.
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = [BAR_Global].PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = [BAR_Global].PROJEKT_NR
            cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = _adr
            cmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmd

            ' A new table on every pass keeps Fill from appending to rows of an earlier read.
            dtKABMED = New DataTable()
            dtKABMED.Clear()
            daKABMED.Fill(dtKABMED)

            ' No match: an empty TERM leads to L_ME_REB, otherwise L_ME_OK. Both then skip to the
            ' end, so the Rows(0) reads below never run on an empty table.
            If dtKABMED.Rows.Count = 0 Then
                If TERM.Value = "" Then
                    L_ME_REB()
                Else
                    L_ME_OK()
                End If
                GoTo AbBierOder
            End If

        Catch ex As Exception
            ' A query error is passed to GL.Fehlermeldung with the stack trace and ends the method
            ' with the form unchanged. The Finally still disposes cmd on this GoTo path.
            Dim trace As New StackTrace()
            Dim ErrAbt As New GL.Fehlermeldung(trace, ex, False, "")
            GoTo AbBierOder

        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If

        End Try

        F7.Text = "F7:Abbruch"

        ' Only the first returned row is used from here on.
        BLATT.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("BLATT")).Trim()

        ' Errors while setting DD_KTR are swallowed. An empty KTR clears the text but leaves
        ' visibility as it was.
        Try
            If GL.GLModule.iBSStr(dtKABMED.Rows(0)("KTR")).Trim() = "" Then
                DD_KTR.Text = ""
            Else
                DD_KTR.Visible = True
                DD_KTR.Text = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KTR")).Trim()
            End If
        Catch ex As Exception

        End Try

        ' Example: the row has OZ "02" while OZAktuell is "01". The global becomes "02", L_ANZ_OZ
        ' runs, BPANZ selection is cleared and its first row with OZ_ "02" is activated. Then LEPO
        ' is set and OZANZ is scanned until L_HOLE_OZ returns True. On the re-read the OZ values
        ' match, so this block is skipped.
        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("OZ")) <> [BAR_Global].OZAktuell Then
            [BAR_Global].OZAktuell = GL.GLModule.iBSStr(dtKABMED.Rows(0)("OZ"))
            L_ANZ_OZ()
            For Each row As UltraWinGrid.UltraGridRow In BPANZ.Rows
                row.Activated = False
                row.Selected = False
            Next
            For Each row As UltraWinGrid.UltraGridRow In BPANZ.Rows
                If GL.GLModule.iBSStr(row.Cells("OZ_").Value) = [BAR_Global].OZAktuell Then
                    row.Activated = True
                    row.Selected = True
                    Exit For
                End If
            Next
            LEPO = [BAR_Global].OZAktuell
            For Each row As UltraWinGrid.UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(row) Then
                    Exit For
                End If
            Next
            GoTo WiederEinlesen
        End If

        ' KZ "*" is checked before the formula number, so such rows ignore FORMEL.
        Dim FOR_Res As Integer = GL.GLModule.iBSInt(dtKABMED.Rows(0)("FORMEL"))

        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("KZ")).Trim() = "*" Then

            ADRESSE.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim()
            TERM.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KOM")).Trim()
            KZ.Value = "*"
            TERM.Focus()

        ElseIf FOR_Res < 91 Then

            ' A negative DollarStatus after L_FO_ANZ ends the method before any field is filled.
            Call L_FO_ANZ(GL.GLModule.iBSInt(dtKABMED.Rows(0)("FORMEL")), GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim())
            If [BAR_Global].DollarStatus < 0 Then Exit Sub

            L_ME_AE01()

        Else

            ' From here on, FORMEL is 91 or higher.
            L_ME_CHECK()

            TERM.Value = ""

            ' TERM collects the TERM text of the rows for atab(0), atab(1) and so on. The loop
            ' stops at a missing row, a query error or an empty address. For example, atab = A, B,
            ' "" yields TERM(A) followed by TERM(B).
            For T91 As Integer = 0 To 5

                cmd = New System.Data.Odbc.OdbcCommand()

                Try

                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = [BAR_Global].PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = [BAR_Global].PROJEKT_NR
                    cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = atab(T91)
                    cmd.CommandType = CommandType.Text
                    daKABMED.SelectCommand = cmd

                    dtKABMED = New DataTable()
                    dtKABMED.Clear()
                    daKABMED.Fill(dtKABMED)

                    If dtKABMED.Rows.Count = 0 Then
                        Exit For
                    End If

                Catch ex As Exception
                    Exit For
                Finally
                    If (Not cmd Is Nothing) Then
                        cmd.Dispose()
                    End If

                End Try

                If atab(T91) = "" Then
                    Exit For
                End If

                TERM.Value = TERM.Value & GL.GLModule.iBSStr(dtKABMED.Rows(0)("TERM")).Trim()

                ' Rows with an empty ADRNAE supply ADRESSE and KZ, and a later such row overwrites
                ' an earlier one.
                If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRNAE")).Trim() = "" Then
                    ADRESSE.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim()
                    KZ.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KZ")).Trim()
                End If

                If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRVOR")).Trim() = "" Then
                    KOM_9.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KOMMENTAR")).Trim()
                    ' The zero check compares against "0,000", which matches only under a culture
                    ' with a comma decimal separator. Example: FAKTOR 1.5 with VZ "-" gives
                    ' "-1,500", and FAKTOR 0 with VZ "-" gives "-1,000".
                    FAKTOR.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("FAKTOR")).ToString("##0.000")
                    If FAKTOR.Value = "0,000" Then FAKTOR.Value = ""
                    If GL.GLModule.iBSStr(dtKABMED.Rows(0)("VZ")).Trim() = "-" Then
                        If FAKTOR.Value = "" Then
                            FAKTOR.Value = "-1,000"
                        Else
                            FAKTOR.Value = "-" & FAKTOR.Value
                        End If
                    End If
                End If
            Next T91

            ' After the loop ADRESSE is reset to the first address, replacing any value set inside
            ' the loop.
            ADRESSE.Value = atab(0)
            TERM.Focus()

        End If

' Shared exit for the no-row and error paths.
AbBierOder:

    End Sub

    ''' <summary>
    ''' Copies row 0 of dtKABMED into the edit fields, so it needs a filled table.
    ''' </summary>
    Private Sub L_ME_AE01()

        If B_ADRESSE.Text <> LB_Adresse Then
            AktuelleAdresse = ADRESSE.Value
        End If

        F8.Enabled = True
        KZ.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KZ")).Trim()
        FNR.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("FORMEL")).Trim()
        KOM_9.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("KOMMENTAR")).Trim()
        ADRESSE.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim()
        FAKTOR.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("FAKTOR")).ToString("##0.000")
        If FAKTOR.Value = "0,000" Then FAKTOR.Value = ""
        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("VZ")).Trim() = "-" Then
            If FAKTOR.Value = "" Then
                FAKTOR.Value = "-1,000"
            Else
                FAKTOR.Value = "-" & FAKTOR.Value
            End If
        End If

        ' Each E0n shows the ADRn text when one is set. Otherwise it shows WERTn with three
        ' decimals, left blank when zero. Example: ADR1 empty and WERT1 12.5 gives "12,500".
        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR1")).Trim = "" Then
            E01.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("WERT1")).ToString("########0.000")
            If E01.Value = "0,000" Then E01.Value = ""
        Else
            E01.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR1")).Trim
        End If

        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR2")).Trim = "" Then
            E02.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("WERT2")).ToString("########0.000")
            If E02.Value = "0,000" Then E02.Value = ""
        Else
            E02.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR2")).Trim
        End If

        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR3")).Trim = "" Then
            E03.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("WERT3")).ToString("########0.000")
            If E03.Value = "0,000" Then E03.Value = ""
        Else
            E03.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR3")).Trim
        End If
        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR4")).Trim = "" Then
            E04.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("WERT4")).ToString("########0.000")
            If E04.Value = "0,000" Then E04.Value = ""
        Else
            E04.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR4")).Trim
        End If
        If GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR5")).Trim = "" Then
            E05.Value = GL.GLModule.iBSDec(dtKABMED.Rows(0)("WERT5")).ToString("########0.000")
            If E05.Value = "0,000" Then E05.Value = ""
        Else
            E05.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("ADR5")).Trim
        End If

        R01.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("RZ1")).Trim()
        R02.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("RZ2")).Trim()
        R03.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("RZ3")).Trim()
        R04.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("RZ4")).Trim()
        R05.Value = GL.GLModule.iBSStr(dtKABMED.Rows(0)("RZ5")).Trim()

        ' FNR 1, 4, 6, 7, 9 shows E01 to E03; FNR 2, 3, 5, 8 shows E01 to E04; FNR 0 or 30 shows
        ' all five E and R fields. Other numbers change no visibility, and nothing here hides a
        ' field.
        If FNR.Value = 1 Or FNR.Value = 4 Or FNR.Value = 6 Or FNR.Value = 7 Or
           FNR.Value = 9 Then
            E01.Visible = True
            E02.Visible = True
            E03.Visible = True
        ElseIf FNR.Value = 2 Or FNR.Value = 3 Or FNR.Value = 5 Or FNR.Value = 8 Then
            E01.Visible = True
            E02.Visible = True
            E03.Visible = True
            E04.Visible = True
        ElseIf FNR.Value = 0 Or FNR.Value = 30 Then
            E01.Visible = True
            R01.Visible = True
            E02.Visible = True
            R02.Visible = True
            E03.Visible = True
            R03.Visible = True
            E04.Visible = True
            R04.Visible = True
            E05.Visible = True
            R05.Visible = True
        End If

        E01.Focus()

    End Sub

End Class
