' Applies the percentage in PROZENT to the positions marked in the OZANZ grid, then reloads the
' position list. L_NL asks through the ASK dialog whether to store the percentage on each KABPOS
' row or fold it directly into EP_FAK or EP_ZIEL. In the direct modes it logs each old and new
' price to a text file. Before each ASK the dialog text is assembled in ASKText with PutItemID and
' DollarStatus is reset to 0, and the caller reads the user's answer back from DollarStatus.
' L_OZ_LESEN and L_OZ_VONBIS refill the shared daKABPOS/dtKABPOS with non-stage positions, either
' all of them or an OZ range, so each query replaces whatever dtKABPOS held before.
Option Strict Off
Option Explicit On

Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports ibs = GL.GLModule
Imports GL.UFModule
Imports BAR.KAS113
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in two passes over OZANZ.Rows: the first only counts marked rows, and the second reads,
    ''' changes and saves one KABPOS record per marked row. Nothing is written until the user has
    ''' confirmed the mode.
    ''' </summary>
    Private Sub L_NL()
        Dim Aufteilung_Stufe_1_Pos_Zuschlag As Boolean
        Dim Aufteilung_Stufe_1_Pos_Nachlass As Boolean
        Dim NL_bis2 As String
        Dim Mark_Anz As Integer
        ASKText = ""
        Mark_Anz = 0
        ' A row counts as marked only when its MARK cell is True.
        For Each row_OZANZ As UltraWinGrid.UltraGridRow In OZANZ.Rows
            If row_OZANZ.Cells("MARK").Value = True Then
                Mark_Anz = Mark_Anz + 1
            End If
        Next
        ' With nothing marked the user only gets a warning, and no dialog about the mode or the
        ' database is touched.
        If Mark_Anz = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            Exit Sub
        End If
        Aufteilung_Stufe_1_Pos_Nachlass = False
        Aufteilung_Stufe_1_Pos_Zuschlag = False
        NL_bis2 = ""
        ASKText = ""
        ' The question includes the marked count so the user can check it before confirming.
        PutItemID(ASKText, "T0", "Soll der Nachlaß in die '" & Mark_Anz & "' markierten Positionen übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK, aber direkt in den 'EP Faktura' einrechnen")
        PutItemID(ASKText, "B2", "OK, aber direkt in den 'EP Ziel' einrechnen")
        PutItemID(ASKText, "B3", "Abbruch")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' The branches below read DollarStatus as the button number with B0 = 1. Anything above 3
        ' therefore means "Abbruch" (B3) or more, and the sub leaves with no changes made. A plain
        ' OK (1) sets neither flag, so the percentage is only stored in each row's PROZENT column.
        If DollarStatus > 3 Then
            Exit Sub
        End If
        ' 2 means B1, folding the percentage into EP_FAK. It needs a second confirmation because
        ' it overwrites the price itself.
        If DollarStatus = 2 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung:")
            PutItemID(ASKText, "T1", "Der eingegebene Nachlass/Zulage wird direkt in den EP Faktura eingerechnet!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Hinweis:")
            PutItemID(ASKText, "T4", "Ggf. sollten Sie vor der Berechnung sicherheitshalber das Projekt archivieren!")
            PutItemID(ASKText, "T5", "Die geänderten Positionen werden protokolliert!")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' In the confirmation B1 "Abbruch" gives 2, so any value above 1 cancels.
            If DollarStatus > 1 Then
                Exit Sub
            End If
            Aufteilung_Stufe_1_Pos_Nachlass = True
            ' The protocol table exists only in the two direct modes. The writing code at the end
            ' runs only when the matching flag is set, so dtPROT is never read in plain mode.
            dtPROT = New DataTable("PROT")
            dtPROT.Columns.Add("TEXT", GetType(String))
        ElseIf DollarStatus = 3 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung:")
            PutItemID(ASKText, "T1", "Der eingegebene Nachlass/Zulage wird direkt in den Ziel-EP eingerechnet!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Hinweis:")
            PutItemID(ASKText, "T4", "Ggf. sollten Sie vor der Berechnung sicherheitshalber das Projekt archivieren!")
            PutItemID(ASKText, "T5", "Die geänderten Positionen werden protokolliert!")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then
                Exit Sub
            End If
            Aufteilung_Stufe_1_Pos_Zuschlag = True
            dtPROT = New DataTable("PROT")
            dtPROT.Columns.Add("TEXT", GetType(String))
        End If
        iBS_SetStatusText("Übernahme der Positionen aktiv...")
        Refresh()
        Dim KABPOS_GL_OZ As String
        KABPOS_GL_OZ = ""
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand
        ' Recounted for the final message. The increment happens before the lookup, so marked rows
        ' whose record is missing are still counted.
        Mark_Anz = 0
        For Each row_OZANZ As UltraWinGrid.UltraGridRow In OZANZ.Rows
            If row_OZANZ.Cells("MARK").Value = True Then
                Mark_Anz = Mark_Anz + 1
                ' Activating the row and calling Refresh shows the user which position is being
                ' processed.
                row_OZANZ.Activated = True
                row_OZANZ.Selected = False
                Refresh()
                KABPOS_GL_OZ = GL.GLModule.iBSStr(row_OZANZ.Cells("OZ__").Value)
                cmdKABPOS.Parameters.Clear()
                Try
                    cmdKABPOS.Connection = cnnPGMKAIBS
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = KABPOS_GL_OZ
                    cmdKABPOS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    ' Exactly one position is fetched by company, project and OZ key, which
                    ' replaces dtKABPOS each time. If the query fails, the error is reported and
                    ' the table is left empty so the check below skips the row.
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                    Dim Meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    dtKABPOS = New DataTable
                End Try
                If dtKABPOS.Rows.Count = 0 Then
                    ' Continue For bypasses the deactivation at the end of the loop, so it has to
                    ' be done here.
                    row_OZANZ.Activated = False
                    Continue For
                End If
                ' EP_Faktura
                If Aufteilung_Stufe_1_Pos_Nachlass = True Then
                    ' The old price is kept in formatted form for the protocol line, e.g.
                    ' "1.234,50" or "1,234.50" depending on the culture.
                    NL_bis2 = ibs.iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00")
                    ' The new price is EP_FAK + EP_FAK * PROZENT / 100, rounded to 2 decimals away
                    ' from zero. For example, 100.00 with -5 gives 95.00, and 10.00 with 12.345
                    ' gives 11.2345, which rounds to 11.23.
                    dtKABPOS.Rows(0).Item("EP_FAK") = Math.Round(dtKABPOS.Rows(0).Item("EP_FAK") + (dtKABPOS.Rows(0).Item("EP_FAK") * ibs.iBSDec(PROZENT.Value) / 100), 2, MidpointRounding.AwayFromZero)
                    drPROT = dtPROT.NewRow
                    ' After this call G_DROZ is used as the position label in the protocol line
                    ' "label: old-->new".
                    KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPROT("TEXT") = G_DROZ & ": " & NL_bis2 & "-->" & ibs.iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00")
                    dtPROT.Rows.Add(drPROT)
                    ' Once the percentage is folded into the price, the row's PROZENT is set to 0.
                    dtKABPOS.Rows(0).Item("PROZENT") = 0
                Else
                    ' Outside the EP_FAK mode the percentage is only stored on the row, and the
                    ' prices stay unchanged.
                    dtKABPOS.Rows(0).Item("PROZENT") = PROZENT.Value
                End If
                If Aufteilung_Stufe_1_Pos_Zuschlag = True Then
                    NL_bis2 = ibs.iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00")
                    ' Same formula as for EP_FAK, applied to EP_ZIEL. For example, 200.00 with 3
                    ' gives 206.00.
                    dtKABPOS.Rows(0).Item("EP_ZIEL") = Math.Round(dtKABPOS.Rows(0).Item("EP_ZIEL") + (dtKABPOS.Rows(0).Item("EP_ZIEL") * ibs.iBSDec(PROZENT.Value) / 100), 2, MidpointRounding.AwayFromZero)
                    drPROT = dtPROT.NewRow
                    KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPROT("TEXT") = G_DROZ & ": " & NL_bis2 & "-->" & ibs.iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00")
                    dtPROT.Rows.Add(drPROT)
                    dtKABPOS.Rows(0).Item("PROZENT") = 0
                ElseIf Aufteilung_Stufe_1_Pos_Nachlass = False Then
                    dtKABPOS.Rows(0).Item("PROZENT") = PROZENT.Value
                End If
                Try
                    ' Writes the modified row back through daKABPOS. If this fails, the user may
                    ' retry once by pressing B1 (DollarStatus 2); otherwise this position stays
                    ' unsaved and the loop moves on.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Try
                            daKABPOS.Update(dtKABPOS)
                        Catch ex2 As Exception
                            Dim Meldung As New GL.Fehlermeldung(New StackTrace, ex2, False, "")
                        End Try
                    End If
                End Try
            Else
            End If
            ' Deactivates every row after it is handled, marked or not, so only the current
            ' position appears active.
            row_OZANZ.Activated = False
        Next
        ASKText = ""
        ' Mark_Anz here is the second-pass count, including marked rows that were skipped.
        PutItemID(ASKText, "T0", "Es wurden '" & Mark_Anz & "' Positionen bearbeitet!")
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
        If cmdKABPOS IsNot Nothing Then
            cmdKABPOS.Dispose()
        End If
        Dim Path_KABGL113 As String
        Dim KABGL113_LB As StreamWriter
        Dim row_PROT As DataRow
        ' The protocol goes to a per-user file in TMPDIR and File.CreateText overwrites the
        ' previous run. The header needs dtKABPRO to hold at least one row for KUBEZ1. Only one of
        ' the two flags can be set, so at most one of these blocks runs.
        If Aufteilung_Stufe_1_Pos_Nachlass = True Then
            Path_KABGL113 = TMPDIR & "\KABGL113_" & AppVar.BENUTZER & ".txt"
            KABGL113_LB = File.CreateText(Path_KABGL113)
            KABGL113_LB.Write("Protokoll über das Einrechnen prozentualer Zuschläge/Nachlässe [-->EP_Faktura]: " & "[" & ibs.iBSDec(PROZENT.Value).ToString("##0.00") & " %]" & " am " & Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            KABGL113_LB.Write("Projekt: " & ibs.iBSStr(PROJEKT_NR).Trim & " - " & ibs.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbNewLine & vbNewLine)
            For Each row_PROT In dtPROT.Rows
                KABGL113_LB.Write(row_PROT.Item("TEXT") & vbNewLine)
            Next
            KABGL113_LB.Close()
            ' The finished protocol is opened in Notepad for the user.
            Diagnostics.Process.Start("notepad.exe", Path_KABGL113)
        End If
        If Aufteilung_Stufe_1_Pos_Zuschlag = True Then
            Path_KABGL113 = TMPDIR & "\KABGL113_" & AppVar.BENUTZER & ".txt"
            KABGL113_LB = File.CreateText(Path_KABGL113)
            KABGL113_LB.Write("Protokoll über das Einrechnen prozentualer Zuschläge/Nachlässe [-->Ziel-EP]: " & "[" & ibs.iBSDec(PROZENT.Value).ToString("##0.00") & " %]" & " am " & Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            KABGL113_LB.Write("Projekt: " & ibs.iBSStr(PROJEKT_NR).Trim & " - " & ibs.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbNewLine & vbNewLine)
            For Each row_PROT In dtPROT.Rows
                KABGL113_LB.Write(row_PROT.Item("TEXT") & vbNewLine)
            Next
            KABGL113_LB.Close()
            Diagnostics.Process.Start("notepad.exe", Path_KABGL113)
        End If
        ' Reloading replaces dtKABPOS with the full non-stage list before the grid is rebuilt.
        L_OZ_LESEN()
        L_OZ_LIST()
    End Sub
    ''' <summary>
    ''' Loads every KABPOS row of the current company and project whose OZ sorts after the fixed key
    ''' literal and whose KZ_STUFE is False, ordered by OZ. Fills HITS and the counters from the
    ''' result.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        Dim AbfRes As Integer
        Dim AbfText As String
        Cursor.Current = Cursors.WaitCursor
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand
        AbfRes = 0
        AbfText = ""
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' When nothing is found only HITS is set to 0; ANZ_OZ and the progress display keep
            ' their previous values.
            If dtKABPOS.Rows.Count = 0 Then
                HITS = 0
            Else
                HITS = dtKABPOS.Rows.Count
                ANZ_OZ.Value = HITS
                L_PB_ANZ("EIN", HITS)
            End If
        Catch ex As Exception
            ' Errors are reported without rethrowing, and Finally still disposes the command.
            Dim Meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmdKABPOS IsNot Nothing Then
                cmdKABPOS.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the non-stage positions that lie under the stage numbers entered in H_ST5 through
    ''' H_ST1. It builds two OZ keys with KAS113_RSHIFT: the lower one with empty position and
    ''' index, the upper one filled with "99999999" and "999". It selects OZ strictly above the
    ''' lower key and up to the upper key.
    ''' </summary>
    Private Sub L_OZ_VONBIS()
        Dim strOZ_VON As String
        Dim strOZ_BIS As String
        Dim cmdKABPOS As OdbcCommand
        Dim AbfText As String
        strOZ_VON = ""
        strOZ_BIS = ""
        AbfText = ""
        KAS113_RSHIFT(strOZ_VON, AbfText, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, "", "")
        AbfText = ""
        KAS113_RSHIFT(strOZ_BIS, AbfText, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, "99999999", "999")
        ' The lower key loses its trailing ':' and space characters before being used as the
        ' exclusive bound.
        strOZ_VON = strOZ_VON.TrimEnd(":"c, " "c)
        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        cmdKABPOS = New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' ODBC binds "?" markers by position, so the first "OZ" parameter is the lower bound
            ' and the second is the upper one, even though both have the same name.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = strOZ_VON
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = strOZ_BIS
            GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' An empty range produces a warning, and DollarStatus is then set to -1 to tell the
            ' caller that nothing was found. Exit Sub inside Try still runs Finally.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Bereich '" & strOZ_VON & "' Positionen gefunden!")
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
                DollarStatus = -1
                Exit Sub
            End If
            ' On success ANZ_OZ and the progress display take the number of rows found.
            ANZ_OZ.Value = dtKABPOS.Rows.Count
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Catch ex As Exception
            AbfText = ""
            Dim Meldung As New GL.Fehlermeldung(New StackTrace, ex, False, AbfText)
            Exit Sub
        Finally
            If cmdKABPOS IsNot Nothing Then
                cmdKABPOS.Dispose()
            End If
        End Try
    End Sub
End Class
