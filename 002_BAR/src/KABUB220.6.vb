' Loads a project's group "A" cost types into the KAANZ grid. For each row it derives the cost,
' the overhead (BGK) rate and amount, and the row's percentage share of the total overhead. It
' also sets up the VERTEILUNG selector, which chooses between automatic distribution ("A") and
' manual entry ("1"). L_HOLE_KA fills and binds the shared field dtKABKOA, sets form-level factors
' (MLZFak, MLBFak, MLAFak, MLWFak, Faktor_AGK_WUG) and finally reports cost types excluded from
' the overhead allocation. The grid handlers block edits while VERTEILUNG is "A", keep only one of
' amount (UMB) or percent (UMP) per row, and call L_RECHNEN after each accepted edit.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Drawing

Imports GL
Imports iBS
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS.FW
Imports CYLARIA.ENTW.iBS
Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Kostenartenanzeige"
    ' L_HOLE_KA: liest alle vergebenen Kostenarten des Projektes ein
    Private Sub L_HOLE_KA()

        ' Unbinding first and clearing the value lists lets each call rebuild the grid from
        ' scratch.
        KAANZ.DataSource = Nothing

        KAANZ.DisplayLayout.ValueLists.Clear()

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS

            ' Only rows with nonzero KOS_D and a BGK_AUS of "F" or empty take part. Rows flagged
            ' "T" are read separately at the end, only for the exclusion notice.
            cmdDB.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ?" _
                              & " AND PROJEKT = ?" _
                              & " AND GRUPPE = ?" _
                              & " AND KOS_D <> ?" _
                              & " AND (BGK_AUS = ? OR BGK_AUS IS NULL)" _
                              & " ORDER BY NUMMER"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmdDB.Parameters.Add("KOS_D", OdbcType.Decimal).Value = 0
            cmdDB.Parameters.Add("BGK_AUS", OdbcType.Char).Value = "F"
            cmdDB.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmdDB

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' With no rows the user gets a notice and the method returns before anything is bound,
            ' so KAANZ stays empty.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten ungleich '0' gefunden!")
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
                ' Bombe 
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ' A database error is reported through Fehlermeldung and the load is abandoned; the
            ' Finally block still disposes the command.
            Dim st As New StackTrace
            Dim Fehler As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        HITS = dtKABKOA.Rows.Count

        Try
            ' These display columns are strings holding formatted numbers. Any exception while
            ' adding them, for example a column of the same name already returned by the SELECT,
            ' is ignored.
            dtKABKOA.Columns.Add("KOS", GetType(String))
            dtKABKOA.Columns.Add("BGP", GetType(String))
            dtKABKOA.Columns.Add("BGB", GetType(String))
            dtKABKOA.Columns.Add("UMB", GetType(String))
            dtKABKOA.Columns.Add("UMP", GetType(String))
            dtKABKOA.Columns.Add("FAW", GetType(String))
        Catch ex As Exception
        End Try

        Dim K_KOS As Decimal = 0.0
        Dim K_BGP As Decimal = 0.0
        Dim K_BGB As Decimal = 0.0
        Dim K_SBGB As Decimal = 0.0
        Dim K_FAK As Decimal = 0.0
        Dim K_UMP As Decimal = 0.0
        Dim K_SUMME As Decimal = 0.0
        Dim K_STD As Decimal = 0.0

        Dim dtDummy_A As DataTable
        Dim SourceRow As DataRow

        ' Data for the VERTEILUNG combo: KEY is the stored value and TYP is the shown text.
        dtDummy_A = New DataTable
        dtDummy_A.Columns.Add("KEY", GetType(String))
        dtDummy_A.Columns.Add("TYP", GetType(String))

        ' Dummeinträge erzeugen
        dtDummy_A.Rows.Add("A", "Umlage auf alle Kostenarten verteilen")
        dtDummy_A.Rows.Add("1", "BGK Satz [%|€] eingeben, der Rest 'Lohn'")

        ' The first pass only accumulates the total overhead amount K_SUMME. The second pass needs
        ' that total as the divisor for each row's share, so it must be known before any share is
        ' computed.
        For i = 0 To HITS - 1
            SourceRow = dtKABKOA.Rows(i)
            K_STD += iBSDec(dtKABKOA.Rows(i).Item("STUNDEN"))

            K_FAK = iBSDec(dtKABKOA.Rows(i).Item("ZFAK"))

            ' Kosten der Kostenart K_KOS
            If iBSStr(dtKABKOA.Rows(i).Item("ART")) = "S" Then
                ' Hourly rows (ART "S") cost STUNDEN × ML × ZFAK; all other rows cost KOS_D ×
                ' ZFAK. Both are then multiplied by KFAK, rounding half away from zero to cents at
                ' each step. Example: 10 h × 50 × 1.2 = 600.00, which stays 600.00 with KFAK 1.
                K_KOS = Math.Round((iBSDec(dtKABKOA.Rows(i).Item("STUNDEN")) * iBSDec(dtKABKOA.Rows(i).Item("ML"))) * K_FAK, 2, MidpointRounding.AwayFromZero)
            Else
                K_KOS = iBSDec(dtKABKOA.Rows(i).Item("KOS_D"))
                K_KOS = Math.Round((K_KOS * K_FAK), 2, MidpointRounding.AwayFromZero)
            End If
            K_KOS = Math.Round(K_KOS * iBSDec(dtKABKOA.Rows(i).Item("KFAK")), 2, MidpointRounding.AwayFromZero)

            K_SBGB = iBSDec(dtKABKOA.Rows(i).Item("BGK"))
            ' BGK is stored as a multiplier and converted to a percentage: 1.15 gives 15.00. The
            ' 600.00 above then yields an overhead amount of 90.00.
            K_BGP = Math.Round(((K_SBGB - 1) * 100), 2, MidpointRounding.AwayFromZero)
            ' Kostenart BGK berechnen, aktuellen Satz verwenden
            K_BGB = Math.Round((K_KOS * K_BGP) / 100, 2, MidpointRounding.AwayFromZero)

            K_SUMME += K_BGB
        Next

        ' Prevents division by zero in the share calculation. When all amounts are zero, every
        ' share then comes out as 0.
        If K_SUMME = 0 Then
            K_SUMME = 1
        End If

        ' The second pass repeats the cost and overhead formulas of the first loop row by row, so
        ' any formula change must be made in both loops. It then writes the results into the
        ' string columns.
        For i = 0 To HITS - 1
            SourceRow = dtKABKOA.Rows(i)
            K_FAK = iBSDec(dtKABKOA.Rows(i).Item("ZFAK"))
            ' Kosten der Kostenart K_KOS
            If iBSStr(dtKABKOA.Rows(i).Item("ART")) = "S" Then
                K_KOS = Math.Round((iBSDec(dtKABKOA.Rows(i).Item("STUNDEN")) * iBSDec(dtKABKOA.Rows(i).Item("ML"))) * K_FAK, 2, MidpointRounding.AwayFromZero)
            Else
                K_KOS = iBSDec(dtKABKOA.Rows(i).Item("KOS_D"))
                K_KOS = Math.Round((K_KOS * K_FAK), 2, MidpointRounding.AwayFromZero)
            End If
            K_KOS = Math.Round(K_KOS * iBSDec(dtKABKOA.Rows(i).Item("KFAK")), 2, MidpointRounding.AwayFromZero)

            K_SBGB = iBSDec(dtKABKOA.Rows(i).Item("BGK"))
            K_BGP = Math.Round(((K_SBGB - 1) * 100), 2, MidpointRounding.AwayFromZero)
            ' Kostenart BGK berechnen
            K_BGB = Math.Round((K_KOS * K_BGP) / 100, 2, MidpointRounding.AwayFromZero)

            ' % Anteil der K_BGB an K_SUMME ausrechnen
            K_UMP = Math.Round((K_BGB / K_SUMME) * 100, 2, MidpointRounding.AwayFromZero)
            ' Example: overhead amounts 90.00 and 100.00 give K_SUMME 190.00, so UMP becomes 47.37
            ' and 52.63. UMB starts equal to BGB, meaning each row initially carries its own
            ' overhead. The format uses the current culture's separators.
            SourceRow.Item("KOS") = K_KOS.ToString("###,###,##0.00")
            SourceRow.Item("BGP") = K_BGP.ToString("###,###,##0.00")
            SourceRow.Item("BGB") = K_BGB.ToString("###,###,##0.00")
            SourceRow.Item("UMB") = K_BGB.ToString("###,###,##0.00")
            SourceRow.Item("UMP") = K_UMP.ToString("###,###,##0.00")
            ' The ML, BGK, AGK and WUG factors are copied into the form fields only when the first
            ' row is hourly; otherwise those fields keep their earlier values.
            If i = 0 And iBSStr(dtKABKOA.Rows(i).Item("ART")) = "S" Then
                MLZFak = Math.Round((iBSDec(dtKABKOA.Rows(i).Item("ML")) * K_FAK), 2, MidpointRounding.AwayFromZero)
                MLBFak = (iBSDec(dtKABKOA.Rows(i).Item("BGK")))
                MLAFak = (iBSDec(dtKABKOA.Rows(i).Item("AGK")))
                MLWFak = (iBSDec(dtKABKOA.Rows(i).Item("WUG")))
            End If

            ' FAW holds AGK × WUG to six decimals. Faktor_AGK_WUG is overwritten on every row, so
            ' after the loop it holds the last row's product.
            SourceRow.Item("FAW") = Math.Round((iBSDec(dtKABKOA.Rows(i).Item("AGK")) * iBSDec(dtKABKOA.Rows(i).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
            Faktor_AGK_WUG = Math.Round((iBSDec(dtKABKOA.Rows(i).Item("AGK")) * iBSDec(dtKABKOA.Rows(i).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        Next

        SUM_H.Appearance.BackColor = FARBE_WIF_H
        SUM_H.Appearance.ForeColor = FARBE_WIF_V
        SUM_BGK.Appearance.BackColor = FARBE_WIF_H
        SUM_BGK.Appearance.ForeColor = FARBE_WIF_V

        VERTEILUNG.DataSource = dtDummy_A
        VERTEILUNG.DisplayMember = "TYP"
        VERTEILUNG.ValueMember = "KEY"

        ' rest_ka is assigned here and again after defaulting, so an empty rest_ka ends up as "A"
        ' in the combo.
        VERTEILUNG.Value = rest_ka

        VERTEILUNG.Appearance.ForeColor = FARBE_WIF_V
        VERTEILUNG.Appearance.BackColor = FARBE_WIF_H

        ' In VB, comparing a string to Nothing is also true for "", so an empty value defaults to
        ' automatic distribution.
        If rest_ka = Nothing Then
            rest_ka = "A"
        End If
        VERTEILUNG.Value = rest_ka

        Try
            KAANZ.Show()
            ' The grid is bound only after all computed columns are filled.
            KAANZ.DataSource = dtKABKOA
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        Dim cmdDB_2 As New OdbcCommand
        Dim Text As String

        Try
            cmdDB_2.Parameters.Clear()
            cmdDB_2.Connection = cnnPGMKAIBS

            ' Unlike the first query, this one matches only BGK_AUS = "T", the excluded rows. It
            ' reuses daKABKOA and reloads dtKABKOA.
            cmdDB_2.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND KOS_D <> ? AND BGK_AUS = ? ORDER BY NUMMER"
            cmdDB_2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB_2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB_2.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmdDB_2.Parameters.Add("KOS_D", OdbcType.Decimal).Value = 0
            cmdDB_2.Parameters.Add("BGK_AUS", OdbcType.Char).Value = "T"
            cmdDB_2.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmdDB_2

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If dtKABKOA.Rows.Count > 0 Then
                Text = Nothing
                Dim i As Integer
                For i = 0 To dtKABKOA.Rows.Count - 1
                    ' Text starts as Nothing, which VB treats as equal to "", so the first number
                    ' is added without a separator, e.g. "100 | 200".
                    If Text = "" Then
                        Text = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
                    Else
                        Text = Text & " | " & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
                    End If
                Next

                ASKText = ""
                ' This notice only lists the excluded cost types; it does not change the rows
                ' already shown in the grid.
                PutItemID(ASKText, "T0", dtKABKOA.Rows.Count & " Kostenart(en) sind von der BGK Umlage ausgeschlossen!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Kostenarten: " & Text)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ' Bombe 
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors here are only reported, and the grid filled earlier stays bound.
            Dim st As New StackTrace
            Dim Fehler As Fehlermeldung = New Fehlermeldung(st, ex, False)
        Finally
            If Not cmdDB_2 Is Nothing Then cmdDB_2.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Does nothing during startup (StartMerker). Under automatic distribution, activating a cell
    ''' shows a notice and moves focus to BGEIN.
    ''' </summary>
    Private Sub KAANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAANZ.AfterCellActivate
        If StartMerker Then
            Exit Sub
        End If

        If VERTEILUNG.Value = "A" Then
            ' Sprung zum Fokus Auswahl der gewünschten Einstellung Verteilung  
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Umlagen werden automatisch verteilt [-->Verteilungseinstellung]!")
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
            ' Bombe 
            ASK()
            BGEIN.Focus()
        Else

        End If

    End Sub

    ' KAANZ_AfterExitEditMode: nach Verlassen Editzustand  
    Private Sub KAANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAANZ.AfterExitEditMode
        ' Changes made during startup are ignored, so loading the grid triggers no messages or
        ' recalculation.
        If StartMerker Then
            Exit Sub
        End If

        ' Under automatic distribution the edit only produces a notice, and L_RECHNEN is not
        ' called.
        If VERTEILUNG.Value = "A" Then
            ' Es darf nicht verändert werden 
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Umlagen werden automatisch verteilt [-->Verteilungseinstellung]!")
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
            ' Bombe 
            ASK()
            Exit Sub
        End If

        ' Amount and percentage are alternatives: a nonzero entry in one clears the other in the
        ' same row, while a zero entry leaves both. If the comparison throws (e.g. on a
        ' non-numeric value), nothing is cleared, but L_RECHNEN still runs.
        Select Case KAANZ.ActiveCell.Column.Key
            ' Teste, ob ein Wert ungleich 0 manuell eingegeben wurde 
            ' Wenn ja, müssen die anderen Werte auf Blank gesetzt werden 
            Case "UMB"
                Try
                    If KAANZ.ActiveCell.Value = 0 Then
                    Else

                        KAANZ.ActiveRow.Cells("UMP").Value = Nothing
                    End If
                Catch ex As Exception
                End Try

            Case "UMP"
                Try
                    If KAANZ.ActiveCell.Value = 0 Then
                    Else
                        KAANZ.ActiveRow.Cells("UMB").Value = Nothing
                    End If
                Catch ex As Exception
                End Try
        End Select
        ' Recalculates after every accepted edit, including edits to columns other than UMB and
        ' UMP.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Up, Down and Enter move between cells themselves and mark the key handled. Escape calls
    ''' L_ENDE. The remaining listed keys leave Handled unchanged, so the grid applies its default
    ''' handling.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Delete
                e.Handled = False
            Case System.Windows.Forms.Keys.Up
                KAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
                e.Handled = False
            Case System.Windows.Forms.Keys.PageUp
                e.Handled = False
            Case System.Windows.Forms.Keys.Home
                e.Handled = False
            Case System.Windows.Forms.Keys.Enter
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Escape
                L_ENDE()
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.IMEConvert
            Case System.Windows.Forms.Keys.IMENonconvert
            Case System.Windows.Forms.Keys.IMEAccept
            Case System.Windows.Forms.Keys.IMEModeChange
            Case System.Windows.Forms.Keys.Space
        End Select
        ' Runs after every key, including Escape, so any open edit is ended and AfterExitEditMode
        ' with its recalculation can follow.
        KAANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub
    ''' <summary>
    ''' A click also ends the current edit, so values typed before clicking elsewhere are taken
    ''' over.
    ''' </summary>
    Private Sub KAANZ_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles KAANZ.MouseClick
        KAANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub

#End Region

End Class
