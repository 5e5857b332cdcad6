' Two routines fill this form from the database over the shared ODBC connection cnnPGMKAIBS.
' L_LESE_ST reads the current project's KABPRO row and adds its number and short text to the
' window title. It then looks up the project's status in KASPST; when that status is archived, it
' shows a message and disables the ZFANZ grid and F8. L_HOLE_KA loads the KABKOA rows for the
' project and the group chosen in DD_ZG, adds formatted display columns, and binds the result to
' ZFANZ. The results live in the form-level fields dtKABPRO, dtKASPST and dtKABKOA, which are
' filled through their matching data adapters.
Imports GL

Partial Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_LESE_ST()

        Dim cmdKABPRO As New Odbc.OdbcCommand
        With cmdKABPRO
            .Parameters.Clear()
        End With

        Try
            ' ODBC binds each ? marker by the order in which parameters are added, not by name, so
            ' the Add calls must follow the order of the WHERE clause.
            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO " & _
                                    "WHERE FIRMA = ? " & _
                                    "AND NUMMER = ?"

            cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' With no project row there is nothing to show, so the routine leaves with the title
            ' and controls unchanged; the Finally block still disposes the command.
            If dtKABPRO.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' After an error the routine exits, so the title and status checks below run only when
            ' the read succeeded.
            Dim SFehler = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdKABPRO Is Nothing Then
                cmdKABPRO.Dispose()
            End If
        End Try

        ' The title is appended to rather than replaced, so each call adds another " · number ·
        ' description" pair.
        Me.Text &= " · " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        ' With a blank status, KASPST is never read and DollarStatus is left as it was.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim = "" Then Exit Sub : 'Kein Status
        Dim cmdKASPST As New Odbc.OdbcCommand
        'Status-Statistik-Tabelle lesen
        Try
            With cmdKASPST
                .Parameters.Clear()
            End With
            cmdKASPST.Connection = cnnPGMKAIBS
            cmdKASPST.CommandText = "SELECT * FROM KASPST " & _
                                     "WHERE FIRMA = ? " & _
                                     "AND STATUS = ?"

            ' The status table is filtered by ST_FIRMA, while the project queries use PR_FIRMA.
            cmdKASPST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
            cmdKASPST.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
            cmdKASPST.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdKASPST

            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)

            If dtKASPST.Rows.Count = 0 Then
                ' A status with no statistics row sets DollarStatus to -1 and leaves the grid and
                ' F8 enabled.
                DollarStatus = -1
                Exit Sub
            Else
                ' Only the exact value "T" marks the status as archived; any other value, blank
                ' included, keeps editing possible.
                If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                    ASKText = ""
                    ' Only T0 and B0 carry content; the other text and button slots are written
                    ' empty so the message box gets a full set of keys.
                    PutItemID(ASKText, "T0", "Die Zuschläge dieses Projektes sind geschützt!")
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
                    ' DollarStatus is set to 0 just before ASK() is called.
                    DollarStatus = 0
                    ASK()

                    'Text nochmals ungültig machen und AEN-Button disabeln
                    ZFANZ.Enabled = False
                    F8.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim SFehler = New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not cmdKASPST Is Nothing Then
                cmdKASPST.Dispose()
            End If
        End Try
    End Sub

    Private Sub L_HOLE_KA()
        ' The grid is unbound and its value lists are cleared first, so an empty result or a
        ' failed read leaves an empty grid rather than the previous group's rows.
        Me.ZFANZ.DataSource = Nothing
        Me.ZFANZ.DisplayLayout.ValueLists.Clear()
        Dim cmdKABKOA As New Odbc.OdbcCommand
        'Kalkulationsarten holen
        Try
            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA " & _
                                    "WHERE FIRMA = ? " & _
                                    "AND PROJEKT = ? " & _
                                    "AND GRUPPE = ? " & _
                                    "ORDER BY NUMMER"

            cmdKABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            ' The value comes from the group dropdown, so this routine has to run again whenever
            ' DD_ZG changes. It is the third parameter, which matches the third ? marker.
            cmdKABKOA.Parameters.Add("GRUPPR", Odbc.OdbcType.Char).Value = DD_ZG.Value
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA

            ' A fresh DataTable is needed on every call, because the display columns are added
            ' below and adding the same column names to an existing table would fail.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                Exit Sub
            End If
        Catch ex As Exception
            Dim SFehler = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdKABKOA Is Nothing Then
                cmdKABKOA.Dispose()
            End If
        End Try

        Dim KFAA As Decimal
        Dim MLA As Decimal
        Dim ZFA As Decimal
        Dim BGA As Decimal
        Dim AGA As Decimal
        Dim WUA As Decimal
        Dim BGP As Decimal
        Dim AGP As Decimal
        Dim WUP As Decimal

        ' HITS is set to the row count, and the loop calls UPB.PerformStep once per row, so the
        ' progress bar reaches its end when the last row is done.
        HITS = dtKABKOA.Rows.Count : L_PB_ANZ("EIN", HITS) 'Bildschirm-Progress-Bar
        ' The added columns are strings because they hold formatted text; the numeric source
        ' columns stay untouched for the calculations.
        dtKABKOA.Columns.Add("KFA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("MLA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("ZFA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("BGA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("AGA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("WUA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("MLB", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("BFA", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("BGP", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("AGP", System.Type.GetType("System.String"))
        dtKABKOA.Columns.Add("WUP", System.Type.GetType("System.String"))
        Try
            For n As Integer = 0 To dtKABKOA.Rows.Count - 1
                UPB.PerformStep()
                Dim ArtKZ As String = iBSStr(dtKABKOA.Rows(n).Item("ART")).Trim
                With dtKABKOA.Rows(n)
                    .Item("NUMMER") = iBSStr(dtKABKOA.Rows(n).Item("NUMMER")).Trim
                    ' "#0.000000" gives six decimals, and "###,###,##0.00" gives two decimals with
                    ' group separators taken from the current culture.
                    .Item("KFA") = iBSDec(dtKABKOA.Rows(n).Item("KFAK")).ToString("#0.000000")
                    .Item("MLA") = iBSDec(dtKABKOA.Rows(n).Item("ML")).ToString("###,###,##0.00")
                    .Item("ZFA") = iBSDec(dtKABKOA.Rows(n).Item("ZFAK")).ToString("#0.000000")
                    KFAA = iBSDec(dtKABKOA.Rows(n).Item("ML"))
                    BGA = iBSDec(dtKABKOA.Rows(n).Item("BFAK"))
                    ' MLB is ML times BFAK, rounded away from zero to two decimals; for example,
                    ' ML 1000 and BFAK 1.2 give 1,200.00.
                    .Item("MLB") = Math.Round(KFAA * BGA, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    .Item("BFA") = iBSDec(dtKABKOA.Rows(n).Item("BFAK")).ToString("#0.000000")
                    .Item("BGA") = iBSDec(dtKABKOA.Rows(n).Item("BGK")).ToString("#0.000000")
                    .Item("AGA") = iBSDec(dtKABKOA.Rows(n).Item("AGK")).ToString("#0.000000")
                    .Item("WUA") = iBSDec(dtKABKOA.Rows(n).Item("WUG")).ToString("#0.000000")
                    ' BGP is the BGK surcharge as a percentage: BGK 1.05 gives (1.05 - 1) * 100 =
                    ' 5.00.
                    .Item("BGP") = Math.Round(((iBSDec(dtKABKOA.Rows(n).Item("BGK"))) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    ' AGP is the extra percentage that AGK adds on top of BGK: BGK 1.05 and AGK
                    ' 1.10 give (1.155 - 1.05) * 100 = 10.50.
                    .Item("AGP") = Math.Round(((((iBSDec(dtKABKOA.Rows(n).Item("BGK"))) * (iBSDec(dtKABKOA.Rows(n).Item("AGK")))) - (iBSDec(dtKABKOA.Rows(n).Item("BGK")))) * 100), 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    ' WUP is the extra percentage that WUG adds on top of BGK*AGK: with WUG 1.02,
                    ' (1.1781 - 1.155) * 100 = 2.31.
                    .Item("WUP") = Math.Round(((((((iBSDec(dtKABKOA.Rows(n).Item("BGK"))) * (iBSDec(dtKABKOA.Rows(n).Item("AGK")))) * (iBSDec(dtKABKOA.Rows(n).Item("WUG")))) - ((iBSDec(dtKABKOA.Rows(n).Item("BGK"))) * (iBSDec(dtKABKOA.Rows(n).Item("AGK")))))) * 100), 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                End With
                If Not ArtKZ = "S" Then
                    'Nur Kalkulationsarten mit Artkennzeichen = S bekommen Leistungen!
                    dtKABKOA.Rows(n).Item("MLA") = ""
                    dtKABKOA.Rows(n).Item("MLB") = ""
                End If
            Next
            ZFANZ.Show()
            ' Binding happens only after every row has been formatted, so the grid never shows the
            ' raw values.
            Me.ZFANZ.DataSource = dtKABKOA
            L_PB_ANZ("AUS")  'Bildschirm-Progress-Bar
        Catch ex As Exception
            Dim SFehler = New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub

End Class
