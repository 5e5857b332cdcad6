' Saves the edited header and client fields back to the single record identified by firm, current
' project and the trimmed number shown on the form. The record is fetched into dtKABKTR through
' daKABKTR, and that adapter's Update writes it back. If no record matches, a one-button notice is
' raised through ASK and nothing is written. After a save attempt, the list is reloaded and the
' grid row with the same number is activated again.
Imports CYLARIA.ENTW.iBS
Imports GL

Imports System
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Shared.Serialization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Runtime.InteropServices

Partial Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '******************************************************************************************'
    '* L_SPEICHERN                                                                            *'
    '******************************************************************************************'
    Sub L_SPEICHERN()
        ' Disposed in Finally, so the command is released whether the fill succeeds or fails.
        Dim cmdSelect As New Odbc.OdbcCommand

        Try
            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            cmdSelect.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSelect.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            ' Trimmed so that padding in the form field does not stop a match.
            cmdSelect.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
            cmdSelect.CommandType = CommandType.Text
            daKABKTR.SelectCommand = cmdSelect
            ' A fresh table is created before Fill, so if Fill throws, the table stays empty and
            ' the branch below shows the no-record notice.
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)
        Catch ex As Exception
            Dim RT As New StackTrace()
            Dim MSG As Fehlermeldung
            MSG = New Fehlermeldung(RT, ex)
        Finally
            If cmdSelect IsNot Nothing Then cmdSelect.Dispose()
        End Try
        If dtKABKTR.Rows.Count = 0 Then
            ' The notice is built from keyed entries in a cleared string: T0 holds the text, B0 is
            ' the only button label, and the empty T and B slots leave no extra lines or buttons.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind noch keine Kostenträger vorhanden!")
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

            ' DollarStatus is reset before ASK is called.
            DollarStatus = 0
            ASK()

        Else
            Try
                ' Only the first returned row is edited; any further rows that match the same keys
                ' are left unchanged.
                dtKABKTR.Rows(0).Item("BEZ") = H_BEZ1.Value
                dtKABKTR.Rows(0).Item("BEZ2") = H_BEZ2.Value
                dtKABKTR.Rows(0).Item("BEZ3") = H_BEZ3.Value
                dtKABKTR.Rows(0).Item("AG_ANREDE") = AG_ANREDE.Value
                dtKABKTR.Rows(0).Item("AG_NAME1") = AG_NAME1.Value
                dtKABKTR.Rows(0).Item("AG_NAME2") = AG_NAME2.Value
                dtKABKTR.Rows(0).Item("AG_NAME_3") = AG_NAME3.Value
                dtKABKTR.Rows(0).Item("AG_NAME_4") = AG_NAME4.Value
                dtKABKTR.Rows(0).Item("AG_STR") = AG_STR.Value
                dtKABKTR.Rows(0).Item("AG_LKZ") = AG_LKZ.Value
                dtKABKTR.Rows(0).Item("AG_PLZ") = AG_PLZ.Value
                dtKABKTR.Rows(0).Item("AG_ORT") = AG_ORT.Value
                dtKABKTR.Rows(0).Item("AG") = iBSInt(KDNR.Value)                          '08.07.2021
                dtKABKTR.Rows(0).Item("PROZENT") = iBSDec(PROZENT.Value)                  '08.07.2021
                dtKABKTR.Rows(0).Item("ZB") = ZB.Value
                dtKABKTR.Rows(0).Item("ZB_SR") = ZB_SR.Value
                dtKABKTR.Rows(0).Item("SAKO") = SAKO.Value

                '20.09.2021
                Try
                    Dim _Daten As String
                    ' The existing DATEN text is the starting point, so the extra fields are
                    ' written into what is already stored.
                    _Daten = iBSStr(dtKABKTR.Rows(0).Item("DATEN"))
                    PutItemID(_Daten, "Leitlinien_ID", Leitweg_ID.Value)
                    PutItemID(_Daten, "Bestellnummer", Bestellnummer.Value)
                    PutItemID(_Daten, "Vertragsnummer", Vertragsnummer.Value)
                    PutItemID(_Daten, "Ansprechpartner", Ansprechpartner.Value)
                    PutItemID(_Daten, "Telefon", Telefon.Value)
                    PutItemID(_Daten, "eMail", eMail.Value)
                    PutItemID(_Daten, "Ansprechpartner_AG", Ansprechpartner_AG.Value)
                    PutItemID(_Daten, "Telefon_AG", Telefon_AG.Value)
                    PutItemID(_Daten, "eMail_AG", eMail_AG.Value)
                    PutItemID(_Daten, "BANR", BANR.Value)

                    dtKABKTR.Rows(0).Item("DATEN") = _Daten

                Catch ex As Exception
                    Dim showrt As New StackTrace()
                    Dim showex As Fehlermeldung
                    showex = New Fehlermeldung(showrt, ex, False)
                Finally
                End Try

                ' Both the column fields and DATEN go to the database in this single call.
                daKABKTR.Update(dtKABKTR)

            Catch ex As Exception
                Dim showrt As New StackTrace()
                Dim showex As Fehlermeldung
                showex = New Fehlermeldung(showrt, ex, False)
            Finally
            End Try

            Dim cAKT As String
            ' The current number is saved before the reload and set back afterwards, so L_ANZ and
            ' the grid match below use the number that was edited.
            cAKT = H_NUMMER.Value

            L_HOLE_KT()
            H_NUMMER.Value = cAKT
            L_ANZ()

            ' Each grid row is set explicitly: rows whose trimmed NUMMER equals the saved number
            ' are activated, and all others are deactivated.
            For Each row As UltraGridRow In KTANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = iBSStr(H_NUMMER.Value).Trim Then
                    row.Activated = True
                Else
                    row.Activated = False
                End If
            Next row

        End If

    End Sub

End Class
