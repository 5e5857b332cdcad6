' Reads and creates cost records for a KA number in the tables KABKOA and KABKOE over the ODBC
' connection cnnPGMKAIBS, keyed by PR_FIRMA, PROJEKT_AKT, the group in ZUGRU and a number.
' L_ANZ_SK loads the KABKOE row for the number in NUMMER, inserting a zeroed row when none exists,
' and shows its values in coloured display fields. It also reads BEBU_SACH from dtKABKOA, which
' must already hold a row. L_ANL_NEU copies the KABKOA and KABKOE rows of an existing number to
' the number in NUMMER, then reloads the list and reselects the new entry. Both methods share the
' form-level tables and adapters, so each call replaces dtKABKOA or dtKABKOE.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS


Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Kosteneinsatzdaten"

#Region "SK-Einsatzstunden lesen"
    Sub L_ANZ_SK()

        Dim cmd As New OdbcCommand

        Try

            ' SK-Stunden lesen
            cmd.Connection = cnnPGMKAIBS
            ' Rows(0) below is taken as the record for this key; the ORDER BY only decides which
            ' row that is if several rows match.
            cmd.CommandText = "SELECT * FROM KABKOE WHERE " & _
                              "FIRMA = ? AND " & _
                              "PROJEKT = ? AND " & _
                              "GRUPPE = ? AND " & _
                              "NUMMER = ? ORDER BY GRUPPE ASC, NUMMER ASC"

            ' ODBC placeholders are positional, so the parameters must be added in the order of
            ' the ? marks; their names play no part in binding.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = NUMMER.Value

            cmd.CommandType = CommandType.Text

            daKABKOE.SelectCommand = cmd

            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)

            ' On an empty result a row with all four BEBU values at "0" is added and saved, so the
            ' display below always finds a Rows(0). If the save fails, the method leaves before
            ' anything is displayed.
            If dtKABKOE.Rows.Count = 0 Then

                Dim datarow As DataRow = dtKABKOE.NewRow
                datarow("FIRMA") = PR_FIRMA
                datarow("PROJEKT") = PROJEKT_AKT
                datarow("GRUPPE") = ZUGRU.Value
                datarow("NUMMER") = NUMMER.Value
                datarow("BEBU_ZUF") = "0"
                datarow("BEBU_BGK") = "0"
                datarow("BEBU_AGK") = "0"
                datarow("BEBU_WUG") = "0"
                dtKABKOE.Rows.Add(datarow)

                Try
                    daKABKOE.Update(dtKABKOE)
                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try

            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub inside the Try, so the command is disposed on
            ' every path.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' SK-Kosten in Anzeigefelder(grün) übertragen
        BEBU_SACH.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_SACH.Appearance.BackColor = FARBE_ANZ_H
        ' BEBU_SACH is taken from dtKABKOA, not from the KABKOE row just read. dtKABKOA must
        ' already hold at least one row, or Rows(0) throws here, outside any Try.
        BEBU_SACH.Value = iBSInt(dtKABKOA.Rows(0).Item("BEBU_SACH"))

        ' SK-Stunden in Anzeigefelder(grün) übertragen
        BEBU_ZUF.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_ZUF.Appearance.BackColor = FARBE_ANZ_H
        BEBU_ZUF.Value = iBSInt(dtKABKOE.Rows(0).Item("BEBU_ZUF"))

        BEBU_BGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_BGK.Appearance.BackColor = FARBE_ANZ_H
        BEBU_BGK.Value = iBSInt(dtKABKOE.Rows(0).Item("BEBU_BGK"))

        BEBU_AGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_AGK.Appearance.BackColor = FARBE_ANZ_H
        BEBU_AGK.Value = iBSInt(dtKABKOE.Rows(0).Item("BEBU_AGK"))

        BEBU_WUG.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_WUG.Appearance.BackColor = FARBE_ANZ_H
        BEBU_WUG.Value = iBSInt(dtKABKOE.Rows(0).Item("BEBU_WUG"))

    End Sub
#End Region

#End Region

#Region "Anlegen Nummer KA"
    ''' <summary>
    ''' _aka is the existing number whose records are copied; the target number is whatever
    ''' NUMMER.Value holds.
    ''' </summary>
    Sub L_ANL_NEU(ByVal _aka As String)
        ' Anlegen neue (abgezogene kopierte KA)

        Dim cmd As New OdbcCommand

        Try

            cmd.Parameters.Clear()

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka

            cmd.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmd

            dtKABKOA.Clear()
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' If the source number has no KABKOA row, nothing is created and nothing is refreshed.
            If dtKABKOA.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Dim dr As DataRow
        Dim drn As DataRow

        dr = dtKABKOA.Rows(0)
        drn = dtKABKOA.NewRow()

        ' The new row gets every column of the source row, key columns included. For example, with
        ' _aka "0005" and NUMMER "0010", it keeps FIRMA, PROJEKT and GRUPPE and only gets its
        ' number replaced below.
        For Each col As DataColumn In dtKABKOA.Columns
            drn(col.ColumnName) = dr(col.ColumnName)
        Next

        Try

            drn("NUMMER") = NUMMER.Value

            ' Cost and hour columns are reset to "0", so the copy starts with empty amounts while
            ' all other columns keep the source values.
            drn("KOS_D") = "0"
            drn("KOS_I") = "0"
            drn("KOS_U") = "0"
            drn("KOS_F") = "0"
            drn("KOS_NEP") = "0"
            drn("KOS_VA") = "0"
            drn("KOS_FA") = "0"
            drn("KOS_GS") = "0"
            drn("KOS_IST") = "0"

            drn("STUNDEN") = "0"
            drn("STUNDEN_F") = "0"
            drn("STD_VA") = "0"
            drn("STD_FA") = "0"
            drn("STD_GS") = "0"
            drn("STD_IST") = "0"

            dtKABKOA.Rows.Add(drn)

            Try
                ' A failed save is passed to Fehlermeldung and ends the method, so KABKOE is not
                ' copied and the list is not refreshed.
                daKABKOA.Update(dtKABKOA)
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
        Finally

        End Try

        ' SK- Stundeneinsatz in Datenbank anlegen
        Dim ianz As Integer = 0
        Dim cmd2 As New OdbcCommand

        Try

            cmd2.Parameters.Clear()

            cmd2.Connection = cnnPGMKAIBS
            cmd2.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"

            cmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd2.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
            cmd2.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka

            cmd2.CommandType = CommandType.Text

            daKABKOE.SelectCommand = cmd2

            dtKABKOE.Clear()
            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)

            ianz = dtKABKOE.Rows.Count

        Catch ex As Exception
            ' If reading KABKOE fails, no message is shown. The list is refreshed for the new
            ' number and the method ends, with the KABKOA copy already saved.
            L_ANZ(NUMMER.Value)
            Exit Sub
        Finally
            If Not cmd2 Is Nothing Then
                cmd2.Dispose()
            End If
        End Try

        ' With no KABKOE row for the source, the method ends here, so the reload, list refresh and
        ' reselection below are skipped.
        If ianz = 0 Then
            Exit Sub
        Else
            ' KABKOE-Eintrag soll ebenfalls kopiert werden
            Dim dr3 As DataRow
            Dim drn3 As DataRow

            dr3 = dtKABKOE.Rows(0)
            drn3 = dtKABKOE.NewRow()

            For Each col As DataColumn In dtKABKOE.Columns
                drn3(col.ColumnName) = dr3(col.ColumnName)
            Next

            Try

                ' Only NUMMER changes, so unlike the KABKOA copy, the BEBU values are carried over
                ' unchanged.
                drn3("NUMMER") = NUMMER.Value

                dtKABKOE.Rows.Add(drn3)

                Try
                    daKABKOE.Update(dtKABKOE)
                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False)
                End Try

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False)
            Finally

            End Try

        End If

        ' NUMMER.Value is saved before L_HOLE_KA and written back after it, so the new number
        ' stays in the field whatever that call leaves there. StartMerker is True only while
        ' L_HOLE_KA runs.
        StartMerker = True
        Dim aka As String
        aka = NUMMER.Value
        L_HOLE_KA()
        NUMMER.Value = aka
        StartMerker = False

        L_ANZ(NUMMER.Value)

        ' Only the first row whose trimmed NUMMER matches is activated. Rows before it are set
        ' inactive and rows after it are not touched; for example, with rows "001", "002" and
        ' "003" and NUMMER "002", "001" is set inactive, "002" is activated and the loop stops.
        For Each dzeile As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            If iBSStr(dzeile.Cells("NUMMER").Value).Trim = NUMMER.Value Then
                dzeile.Activated = True
                Exit For
            Else
                dzeile.Activated = False
            End If
        Next

        NUMMER.Focus()

    End Sub

#End Region

End Class
