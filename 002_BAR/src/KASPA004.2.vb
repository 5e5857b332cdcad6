' Saves the edited KASPOA record, selected by PA_FIRMA and the number in H_NUMMER, and then
' refreshes the form. L_SPEICHERN loads the row into the shared dtKASPOA through daKASPOA and
' copies the text fields and checkbox flags into it. It writes the row back with daKASPOA.Update,
' then reloads via L_HOLE_PA and L_ANZ. Finally it activates the PAANZ grid row with the saved
' number.
Imports System.Data
Imports System.Data.Odbc
Imports GL
Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Dim cmd As New OdbcCommand
        Dim Num As Integer
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" placeholders by position, so the Add calls below must stay in the
            ' same order as FIRMA and NUMMER in the query.
            cmd.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = GLModule.iBSInt(Me.H_NUMMER.Value)
            cmd.CommandType = CommandType.Text
            daKASPOA.SelectCommand = cmd
            dtKASPOA = New DataTable
            daKASPOA.Fill(dtKASPOA)
        Catch ex As Exception
            Dim lObjError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try
        Try
            ' Only the first fetched row is edited. If no record matches, Rows(0) throws, the
            ' catch reports the error and the method exits before anything is saved or refreshed.
            dtKASPOA.Rows(0)("BEZEICHNUNG") = Me.BEZEICHNUNG.Value
            dtKASPOA.Rows(0)("KURZ") = Me.KURZ.Value
            dtKASPOA.Rows(0)("DRNEP") = Me.DRNEP.Value
            dtKASPOA.Rows(0)("GAEB") = Me.GAEB.Value
            dtKASPOA.Rows(0)("ASTRA") = Me.ASTRA.Value
            dtKASPOA.Rows(0)("KOMMENTAR") = Me.KOMMENTAR.Value
            ' Each checkbox becomes the database's flag value through iBSDBBool, whether or not it
            ' is checked, so every flag column is overwritten on each save.
            If Me.CB_DRUCKBEZ.Checked Then
                dtKASPOA.Rows(0)("DRUCKBEZ") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("DRUCKBEZ") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_NEP.Checked Then
                dtKASPOA.Rows(0)("NEP") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("NEP") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_NACHTRAG.Checked Then
                dtKASPOA.Rows(0)("NACHTRAG") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("NACHTRAG") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_ENTFAELLT.Checked Then
                dtKASPOA.Rows(0)("ENTFAELLT") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("ENTFAELLT") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_ZULAGE.Checked Then
                dtKASPOA.Rows(0)("ZULAGE") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("ZULAGE") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_NURTEXT.Checked Then
                dtKASPOA.Rows(0)("NURTEXT") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("NURTEXT") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_REGIE.Checked Then
                dtKASPOA.Rows(0)("REGIE") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("REGIE") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_NICHT_UM.Checked Then
                dtKASPOA.Rows(0)("NICHT_UM") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("NICHT_UM") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_FIKTIV.Checked Then
                dtKASPOA.Rows(0)("FIKTIV") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("FIKTIV") = GLModule.iBSDBBool(False)
            End If
            If Me.CB_PAUSCHAL.Checked Then
                dtKASPOA.Rows(0)("PAUSCHAL") = GLModule.iBSDBBool(True)
            Else
                dtKASPOA.Rows(0)("PAUSCHAL") = GLModule.iBSDBBool(False)
            End If

            daKASPOA.Update(dtKASPOA)
        Catch ex As Exception
            Dim lObjError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Leaving here skips the reload and grid reselection after a failed save.
            Exit Sub
        Finally
        End Try
        ' The number is captured before L_HOLE_PA and written back after it, so L_ANZ and the grid
        ' search use the record just saved.
        Num = GLModule.iBSInt(Me.H_NUMMER.Value)
        L_HOLE_PA()
        Me.H_NUMMER.Value = Num
        L_ANZ()
        For Each Row1 As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.PAANZ.Rows
            ' The cell text is trimmed and converted to Double before comparing, so a cell " 12"
            ' matches number 12. Rows before the match are deactivated, and the loop stops at the
            ' first match.
            If CDbl(GLModule.iBSStr(Row1.Cells("NUMMER").Value).Trim) = GLModule.iBSInt(Me.H_NUMMER.Value) Then
                Row1.Activated = True
                Exit For
            Else
                Row1.Activated = False
            End If
        Next

    End Sub
End Class
