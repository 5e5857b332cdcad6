' Reloads one KASSDA record for the current company and number over the ODBC connection, copies
' the form's field values into it and writes it back through daKASSDA. The adapter and table are
' shared class state used by both steps. If either the load or the save fails, the error is
' reported through Fehlermeldung and the method leaves before any refresh. After a successful save
' it refreshes the display through L_ANZ and updates the description in the matching SAANZ
' search-grid row.
Imports GL.GLModule
Imports BAR.BAR_Global
Imports Infragistics.Win
Imports iBS.ColorTyp
Imports Microsoft.SqlServer.Server
Imports System.Data.SqlClient
Imports BAR.BAR_Global_KASSEN
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports iBSWindowsControls2
Imports GL

Partial Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel

    Public Sub L_SPEICHERN()
        Dim objcmd As New Odbc.OdbcCommand
        objcmd.Parameters.Clear()
        Try
            objcmd.Connection = cnnPGMKAIBS
            objcmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"

            ' ODBC binds the ? placeholders by position, not by name, so these two Adds must stay
            ' in the same order as FIRMA and NUMMER in the query.
            objcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
            objcmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

            objcmd.CommandType = CommandType.Text
            daKASSDA.SelectCommand = objcmd
            ' A fresh table per call means row 0 below is the record just fetched; if no record
            ' matched, that access throws and the second catch ends the method.
            dtKASSDA = New DataTable
            dtKASSDA.Clear()
            daKASSDA.Fill(dtKASSDA)

        Catch ex As Exception
            Dim myST As New StackTrace
            ' This catch leaves the method, so the edit below never runs against whatever the
            ' table holds.
            Dim fm As New Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
            objcmd.Dispose()
        End Try

        Try
            dtKASSDA.Rows(0)("BEZ") = iBSStr(BEZ.Value).Trim
            dtKASSDA.Rows(0)("KA") = iBSStr(DD_KA.Value).Trim
            dtKASSDA.Rows(0)("TABELLE") = iBSStr(DD_TAB.Value).Trim
            ' Input is trimmed first, so a value of " G " still counts as G; for any other table
            ' the two GER fields are blanked rather than left holding old values.
            If iBSStr(DD_TAB.Value).Trim = "G" Then
                dtKASSDA.Rows(0)("GER_LOHN") = iBSStr(DD_GER_LOHN.Value).Trim
                dtKASSDA.Rows(0)("GER_BETR") = iBSStr(DD_GER_BETR.Value).Trim
            Else
                dtKASSDA.Rows(0)("GER_LOHN") = ""
                dtKASSDA.Rows(0)("GER_BETR") = ""
            End If
            dtKASSDA.Rows(0)("RART") = iBSStr(DD_RART.Value).Trim
            dtKASSDA.Rows(0)("KA_LOHN") = iBSStr(DD_KA_LOHN.Value).Trim
            dtKASSDA.Rows(0)("KA_BST") = iBSStr(DD_KA_BST.Value).Trim
            dtKASSDA.Rows(0)("KA_AFA") = iBSStr(DD_KA_AFA.Value).Trim
            dtKASSDA.Rows(0)("KA_ZINS") = iBSStr(DD_KA_ZINS.Value).Trim
            dtKASSDA.Rows(0)("KA_STEUER") = iBSStr(DD_KA_STEUER.Value).Trim
            dtKASSDA.Rows(0)("KA_VERSI") = iBSStr(DD_KA_VERSI.Value).Trim
            dtKASSDA.Rows(0)("KA_REP") = iBSStr(DD_KA_REP.Value).Trim
            dtKASSDA.Rows(0)("KA_REIFEN") = iBSStr(DD_KA_REIFEN.Value).Trim

            daKASSDA.Update(dtKASSDA)

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim fm As New Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally

        End Try

        '*********************************************************
        '**** SAALV anzeigen aktualiseren
        '*********************************************************
        L_ANZ()
        '*********************************************************
        'bzw werte anpassen und bei Suchgrid oben aktualisieren -> sonst scheint Änderung oben nicht auf
        '*********************************************************
        For Each mRow As Infragistics.Win.UltraWinGrid.UltraGridRow In SAANZ.Rows
            ' Only the first row whose trimmed SNR equals the number is changed, because the loop
            ' exits right after it.
            If iBSStr(mRow.Cells("SNR").Value).Trim = H_NUMMER.Value Then
                Try
                    ' A failure setting the grid cell is swallowed, so focus still returns to the
                    ' number field.
                    mRow.Cells("BEZ").Value = iBSStr(BEZ.Value).Trim
                Catch ex As Exception

                End Try

                Exit For
            End If
        Next
        H_NUMMER.Focus()
    End Sub
End Class
