' Loads projects from the KABPRO table into the PRANZ grid, either by project group or by a
' from/to range of project numbers. L_PR_GRU fills the shared dtKABPRO, shows a message through
' BAR_Subs.ASK when nothing matches, and otherwise prepares each row for display. It reuses the
' DD_STATUS dropdown to turn status codes into display text, then restores its value. Finally it
' binds a new DataView and reselects the row for PROJEKT_NR.
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_PR_GRU()

        ' Does nothing while StartMerker is set, so the form's start phase triggers no query.
        If StartMerker = True Then Exit Sub

        Dim comPGMKAIBS As New OdbcCommand()
        ' Keeps the user's status selection, because the row loop below overwrites
        ' DD_STATUS.Value; it is restored after the loop.
        Dim selStatus As Object = DD_STATUS.Value

        ' The group query is used only when the group option is ticked and a group is set;
        ' otherwise the von/bis range query runs.
        If (tsm_GRUPPE.Checked = True) And (pr_gruppe <> "") Then

            Try
                comPGMKAIBS.Parameters.Clear()
                ' Festlegen der Connection
                comPGMKAIBS.Connection = cnnPGMKAIBS
                ' Festlegen der SQL-Anweisung

                comPGMKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND GRUPPE = ? ORDER BY NUMMER"
                'Parameter für Firma aus der Arbeitsumgebung
                comPGMKAIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                ' Compared as a character value, so this lower bound follows the database's string
                ' ordering.
                comPGMKAIBS.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                comPGMKAIBS.Parameters.Add("GRUPPE", OdbcType.Char).Value = pr_gruppe

                comPGMKAIBS.CommandType = CommandType.Text

                ' The fill replaces dtKABPRO with a new table, so columns added later in this
                ' method never exist twice.
                daKABPRO.SelectCommand = comPGMKAIBS
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)

                ' On an empty result the user sees a message, and the method leaves before the
                ' grid binding, progress bar and row selection are touched.
                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    ' ASKText is rebuilt from empty, one keyed field per PutItemID call; B0
                    ' supplies the single OK button.
                    PutItemID(ASKText, "T0", "Keine Projekte mit der Gruppe '" & pr_gruppe & "' gefunden!")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0

                    Call BAR_Subs.ASK()


                    Exit Sub
                End If

            Catch ex As Exception
                ' Errors go to Fehlermeldung, and the method ends without filling the grid.
                Dim st As New System.Diagnostics.StackTrace
                Dim fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                ' Finally runs even after the Exit Sub above, so the command is disposed on every
                ' path.
                comPGMKAIBS.Dispose()
            End Try

        Else
            Try
                comPGMKAIBS.Parameters.Clear()
                ' Festlegen der Connection
                comPGMKAIBS.Connection = cnnPGMKAIBS
                ' Festlegen der SQL-Anweisung

                comPGMKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER >= ? AND NUMMER <= ? ORDER BY NUMMER ASC"
                'Parameter für Firma aus der Arbeitsumgebung
                comPGMKAIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                'Projekt von

                comPGMKAIBS.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von1
                'Projekt bis

                comPGMKAIBS.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis1

                comPGMKAIBS.CommandType = CommandType.Text

                daKABPRO.SelectCommand = comPGMKAIBS
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)

                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Projekte im Von/Bis-Bereich vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Projekt von: " & pr_von1)
                    PutItemID(ASKText, "T3", "Projekt bis: " & pr_bis1)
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

                    Call BAR_Subs.ASK()


                    Exit Sub
                End If

            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                comPGMKAIBS.Dispose()
            End Try

        End If


        ' Opens the progress display sized to the row count; it is closed with "AUS" after the
        ' loop.
        Call L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

        HITS = dtKABPRO.Rows.Count

        ' Setzen der Variablen
        Dim wert_progress As Integer = 0
        Dim Firma As String = ""
        Dim Nummer As Integer = 0
        Dim Status As String = ""
        Dim KUBEZ1 As Integer = 0
        Dim KUBEZ2 As String = ""
        Dim KUBEZ3 As Integer = 0

        ' Columns added after the fill: KALKA holds formatted text for display and ALL holds
        ' combined text.
        dtKABPRO.Columns.Add("KALKA", GetType(String))
        ' Unformatierte Spalte Kalk. als Decimal
        dtKABPRO.Columns.Add("KALKN", GetType(System.Decimal))
        dtKABPRO.Columns.Add("ALL", GetType(System.String))


        For a As Integer = 0 To dtKABPRO.Rows.Count - 1

            ' Sets how often the progress bar steps. For example, 750 rows use a Mod 100, giving
            ' steps at rows 100 to 700, 7 in all. Below 50 rows the value is always 0, so every
            ' row after the first steps.
            If dtKABPRO.Rows.Count < 50 Then
                wert_progress = 0
            ElseIf dtKABPRO.Rows.Count < 100 Then
                wert_progress = a Mod 10
            ElseIf dtKABPRO.Rows.Count < 500 Then
                wert_progress = a Mod 50
            ElseIf dtKABPRO.Rows.Count < 1000 Then
                wert_progress = a Mod 100
            ElseIf dtKABPRO.Rows.Count < 2000 Then
                wert_progress = a Mod 200
            ElseIf dtKABPRO.Rows.Count < 3000 Then
                wert_progress = a Mod 300
            ElseIf dtKABPRO.Rows.Count < 4000 Then
                wert_progress = a Mod 400
            ElseIf dtKABPRO.Rows.Count < 5000 Then
                wert_progress = a Mod 500
            Else
                wert_progress = a Mod 1000
            End If

            If (wert_progress = 0) And a > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Projekte ['" & a & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            With dtKABPRO.Rows(a)

                Dim statusWert As String = iBSStr(dtKABPRO.Rows(a).Item("STATUS")).Trim
                ' Setting the dropdown's Value to the stored code makes DD_STATUS.Text return its
                ' display text, which then replaces the code in the row. Empty codes are left
                ' unchanged.
                DD_STATUS.Value = iBSStr(dtKABPRO.Rows(a).Item("STATUS")).Trim

                If iBSStr(dtKABPRO.Rows(a).Item("STATUS")).Trim <> "" Then
                    .Item("STATUS") = DD_STATUS.Text
                End If
                ' Values are written back trimmed, so grid columns and ALL carry no padding.
                .Item("NUMMER") = iBSStr(dtKABPRO.Rows(a).Item("NUMMER")).Trim

                .Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(a).Item("KUBEZ1")).Trim
                .Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(a).Item("KUBEZ2")).Trim
                .Item("KUBEZ3") = iBSStr(dtKABPRO.Rows(a).Item("KUBEZ3")).Trim

                .Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(a).Item("KALKULATOR")).Trim
                .Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(a).Item("BAUFUEHRER")).Trim

                ' A value that cannot convert to Date, such as DBNull, throws here. The empty
                ' Catch leaves that cell as it was.
                Try
                    Dim dat2 As Date = dtKABPRO.Rows(a).Item("SUBMISSION")
                    .Item("SUBMISSION") = dat2
                Catch ex As Exception
                Finally
                End Try

                ' Uses the current culture's separators, e.g. 1234567.5 becomes "1,234,567.50"
                ' under en-US. KALKN keeps the raw decimal.
                .Item("KALKA") = iBSDec(dtKABPRO.Rows(a).Item("KALKULIERT")).ToString("###,###,###,##0.00")
                .Item("KALKN") = iBSDec(dtKABPRO.Rows(a).Item("KALKULIERT"))

                ' BAUHERR is trimmed only when that option is ticked; otherwise its stored value
                ' goes into ALL unchanged.
                If tsm_BAUHERR.Checked = True Then
                    .Item("BAUHERR") = iBSStr(dtKABPRO.Rows(a).Item("BAUHERR")).Trim
                End If

                ' Values are joined with no separator between them.
                .Item("ALL") = .Item("NUMMER") & .Item("KUBEZ1") & .Item("KUBEZ2") & .Item("KUBEZ3") & .Item("KALKULATOR") & .Item("BAUFUEHRER") & .Item("BAUHERR")
            End With

        Next
        DD_STATUS.Value = selStatus

        ' A fresh, unfiltered view is bound, so any earlier row filter is dropped.
        dvKABPRO = New DataView(dtKABPRO)
        dvKABPRO.RowFilter = ""
        PRANZ.DataSource = dvKABPRO

        iBS_SetStatusText("Fertig")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)

        PRANZ.Focus()

        ' Only rows whose NUMMER equals PROJEKT_NR are activated and scrolled into view; all
        ' others are deselected.
        For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In PRANZ.Rows
            If iBSStr(oRow.Cells("NUMMER").Value) = PROJEKT_NR Then
                oRow.Activated = True
                oRow.Selected = True
                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)

            Else
                oRow.Activated = False
                oRow.Selected = False
            End If

        Next

        ScrollenAktiv = False


    End Sub

End Class
