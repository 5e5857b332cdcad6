' Writes the user's edits to one KABPOA record, looked up by firm, project and number, back to the
' database, then refreshes the form. L_SPEICHERN loads that record through the shared adapter
' daKABPOA into dtKABPOA. If the record is missing, it shows a message. Otherwise it copies the
' text fields and checkbox flags into the row and saves it through the same adapter. After saving,
' it calls L_HOLE_PA and L_ANZ and highlights the saved number in the PAANZ grid.
Option Strict Off
Option Explicit On

Imports iTEXTLIB

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.UF
Imports CYLARIA.ENTW.iBS.BS
Imports CYLARIA.ENTW.iBS.GL

Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.Texte.UC

Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Partial Friend Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Dim KOM As New Odbc.OdbcCommand

        Try
            KOM.Connection = cnnPGMKAIBS
            KOM.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            KOM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            KOM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            ' The number from H_NUMMER goes through iBSInt here and again at every later use, so
            ' the lookup, the message, the reload and the grid search all work from the same
            ' converted value.
            KOM.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(H_NUMMER.Value)
            KOM.CommandType = CommandType.Text
            daKABPOA.SelectCommand = KOM
            ' A new table on each call means rows from an earlier save never remain, so the row
            ' check and Rows(0) below see only this lookup's result.
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
        Catch ex As Exception
            ' A failed read is reported here and ends the method, so the row check below does
            ' not run.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            KOM.Dispose()
        End Try




        ' With no matching record the user gets a message: the T0 line names the number, B0
        ' supplies the only button text ("OK"), and the other text and button slots are cleared so
        ' nothing is left from an earlier ASKText. No save and no reload happen on this path.
        If dtKABPOA.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsart '" & iBSInt(H_NUMMER.Value) & "' ist nicht vorhanden!")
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
        Else
            Try
                ' Only the first returned row is written, so any further rows with the same firm,
                ' project and number would keep their old values.
                dtKABPOA.Rows(0).Item("BEZEICHNUNG") = BEZEICHNUNG.Value
                dtKABPOA.Rows(0).Item("KURZ") = KURZ.Value
                dtKABPOA.Rows(0).Item("DRNEP") = DRNEP.Value
                dtKABPOA.Rows(0).Item("GAEB") = GAEB.Value
                dtKABPOA.Rows(0).Item("ASTRA") = ASTRA.Value
                dtKABPOA.Rows(0).Item("KOMMENTAR") = KOMMENTAR.Value
                ' Each checkbox becomes a database value through iBSDBBool, giving one of the same
                ' two values for every flag column.
                If CB_DRUCKBEZ.Checked Then
                    dtKABPOA.Rows(0).Item("DRUCKBEZ") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("DRUCKBEZ") = iBSDBBool(False)
                End If
                If CB_NEP.Checked Then
                    dtKABPOA.Rows(0).Item("NEP") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("NEP") = iBSDBBool(False)
                End If
                If CB_NACHTRAG.Checked Then
                    dtKABPOA.Rows(0).Item("NACHTRAG") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("NACHTRAG") = iBSDBBool(False)
                End If
                If CB_ENTFAELLT.Checked Then
                    dtKABPOA.Rows(0).Item("ENTFAELLT") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("ENTFAELLT") = iBSDBBool(False)
                End If
                If CB_ZULAGE.Checked Then
                    dtKABPOA.Rows(0).Item("ZULAGE") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("ZULAGE") = iBSDBBool(False)
                End If
                If CB_NURTEXT.Checked Then
                    dtKABPOA.Rows(0).Item("NURTEXT") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("NURTEXT") = iBSDBBool(False)
                End If
                If CB_REGIE.Checked Then
                    dtKABPOA.Rows(0).Item("REGIE") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("REGIE") = iBSDBBool(False)
                End If
                If CB_NICHT_UM.Checked Then
                    dtKABPOA.Rows(0).Item("NICHT_UM") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("NICHT_UM") = iBSDBBool(False)
                End If
                If CB_FIKTIV.Checked Then
                    dtKABPOA.Rows(0).Item("FIKTIV") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("FIKTIV") = iBSDBBool(False)
                End If
                If CB_PAUSCHAL.Checked Then
                    dtKABPOA.Rows(0).Item("PAUSCHAL") = iBSDBBool(True)
                Else
                    dtKABPOA.Rows(0).Item("PAUSCHAL") = iBSDBBool(False)
                End If
                ' The changed row goes back through the adapter that filled the table. If this
                ' fails, the error is reported and the method ends before the reload, so the form
                ' keeps the values the user entered.
                daKABPOA.Update(dtKABPOA)
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            Finally
            End Try
            ' The number is held in a local variable across L_HOLE_PA and written back afterwards,
            ' so L_ANZ and the grid search use the saved record's number whatever the reload
            ' leaves in H_NUMMER.
            Dim LBART As Integer = iBSInt(H_NUMMER.Value)

            L_HOLE_PA()

            H_NUMMER.Value = LBART
            L_ANZ(iBSInt(H_NUMMER.Value))
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In PAANZ.Rows
                ' With Option Strict Off the trimmed cell text is compared to the integer as a
                ' number, so a cell " 12 " matches 12. The first match is activated and the loop
                ' stops there. Rows before it are deactivated and rows after it are left
                ' unchanged.
                If iBSStr(zeile.Cells("NUMMER").Value).Trim() = iBSInt(H_NUMMER.Value) Then
                    zeile.Activated = True
                    Exit For
                Else
                    zeile.Activated = False
                End If
            Next
        End If
    End Sub

End Class
