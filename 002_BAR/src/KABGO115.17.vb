' Copies the position types of one company into the current project, builds the project's folder
' path from a stamp held in its project record, and fills the CO_BILI combo with point names from
' a trade record. Each method runs a parameterised ODBC select over cnnPGMKAIBS into a form-level
' adapter and a freshly created DataTable, then reshapes the rows into BAR_Global tables, form
' fields or controls. Errors go to a Fehlermeldung together with a new StackTrace, and each
' command is disposed in a Finally block, which also runs on the early Exit Sub paths inside the
' Try.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VS.TOOLS
Imports VS

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each KASPOA row is added to BAR_Global.dtKABPOA and saved with its own daKABPOA.Update, so
    ''' one failing row is reported and dropped while the loop goes on with the next row.
    ''' </summary>
    Private Sub L_ANL_PA()
        iBS_SetStatusText("Anlegen der Positionsarten...")
        ' Refresh lets the status text paint before the blocking query and the per-row updates
        ' start.
        Me.Refresh()
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            '*** Holen der Positionsarten ***
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"                                                         '--- ABFRAGE DER SAETZE AUS KASPOA
            ' The source is filtered by PA_FIRMA, but the copied rows are stamped with PR_FIRMA
            ' and PROJEKT_AKT, so rows move from one company key to another.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PA_FIRMA
            cmdDB.CommandType = CommandType.Text
            daKASPOA.SelectCommand = cmdDB
            ' A new table on every call keeps rows from an earlier call out of this copy.
            dtKASPOA = New DataTable
            dtKASPOA.Clear()
            daKASPOA.Fill(dtKASPOA)
            ' An empty source adds nothing and calls no Update.
            If dtKASPOA.Rows.Count = 0 Then Exit Sub
            For i As Integer = 0 To dtKASPOA.Rows.Count - 1
                Dim neu As DataRow = BAR_Global.dtKABPOA.NewRow
                neu.Item("FIRMA") = BAR_Global.PR_FIRMA
                neu.Item("PROJEKT") = BAR_Global.PROJEKT_AKT
                ' Every column, whatever its type in KASPOA, is stored as the trimmed result of
                ' iBSStr, in NUMMER order.
                neu.Item("NUMMER") = iBSStr(dtKASPOA.Rows(i).Item("NUMMER")).Trim
                neu.Item("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(i).Item("BEZEICHNUNG")).Trim
                neu.Item("KURZ") = iBSStr(dtKASPOA.Rows(i).Item("KURZ")).Trim
                neu.Item("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(i).Item("DRUCKBEZ")).Trim
                neu.Item("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(i).Item("DRBEZ_MAS")).Trim
                neu.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
                neu.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
                neu.Item("NEP") = iBSStr(dtKASPOA.Rows(i).Item("NEP")).Trim
                neu.Item("NACHTRAG") = iBSStr(dtKASPOA.Rows(i).Item("NACHTRAG")).Trim
                neu.Item("ENTFAELLT") = iBSStr(dtKASPOA.Rows(i).Item("ENTFAELLT")).Trim
                neu.Item("ZULAGE") = iBSStr(dtKASPOA.Rows(i).Item("ZULAGE")).Trim
                neu.Item("STAFFEL") = iBSStr(dtKASPOA.Rows(i).Item("STAFFEL")).Trim
                neu.Item("FIKTIV") = iBSStr(dtKASPOA.Rows(i).Item("FIKTIV")).Trim
                neu.Item("NICHT_UM") = iBSStr(dtKASPOA.Rows(i).Item("NICHT_UM")).Trim
                neu.Item("NEP_UM") = iBSStr(dtKASPOA.Rows(i).Item("NEP_UM")).Trim
                neu.Item("VORUMLAGE") = iBSStr(dtKASPOA.Rows(i).Item("VORUMLAGE")).Trim
                neu.Item("NURTEXT") = iBSStr(dtKASPOA.Rows(i).Item("NURTEXT")).Trim
                neu.Item("PAUSCHAL") = iBSStr(dtKASPOA.Rows(i).Item("PAUSCHAL")).Trim
                neu.Item("REGIE") = iBSStr(dtKASPOA.Rows(i).Item("REGIE")).Trim
                neu.Item("GAEB") = iBSStr(dtKASPOA.Rows(i).Item("GAEB")).Trim
                neu.Item("ASTRA") = iBSStr(dtKASPOA.Rows(i).Item("ASTRA")).Trim
                neu.Item("KOMMENTAR") = iBSStr(dtKASPOA.Rows(i).Item("KOMMENTAR")).Trim
                BAR_Global.dtKABPOA.Rows.Add(neu)
                Try
                    ' The whole table is passed, but the adapter writes only rows with pending
                    ' changes. Rows that were already saved are not written again.
                    BAR_Global.daKABPOA.Update(BAR_Global.dtKABPOA)
                Catch ex As Exception
                    ' RejectChanges on a row still in the Added state takes it out of dtKABPOA, so
                    ' later Update calls do not retry it.
                    neu.RejectChanges()
                    Dim stUpd As New StackTrace
                    Dim fUpd As New Fehlermeldung(stUpd, ex, , "")
                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            ' A failure outside the per-row save ends the copy. Rows already saved stay in KABPOA.
            Dim f As New Fehlermeldung(st, ex, , "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets BAUAKTE_PROJEKT to BAUAKTE\stamp, or to BAUAKTE\stamp\BAUAKTE_PR when BAUAKTE_PR is not
    ''' blank. The stamp is the BAUAKTE entry that GetItemID reads from the DATEN column of the
    ''' first KABPRZ row. For example, BAUAKTE "X:\Akten", stamp "7410" and BAUAKTE_PR "Plaene" give
    ''' "X:\Akten\7410\Plaene".
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAR_Global.BAUAKTE = "" Then Exit Sub
        ' The path is cleared before the lookup, so every later exit, including an error, leaves
        ' it empty rather than holding a previous project's path.
        BAUAKTE_PROJEKT = ""
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Dim _BA_DATEISTEMPEL As String = ""
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdDB.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdDB
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            ' Only the first matching project row is read.
            _BA_DATEISTEMPEL = iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))
            ' A stamp shorter than four characters is rejected and leaves the path empty.
            If _BA_DATEISTEMPEL.Length < 4 Then Exit Sub
            If iBSStr(BAR_Global.BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & _BA_DATEISTEMPEL
            Else
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & _BA_DATEISTEMPEL & "\" & BAR_Global.BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, , "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the KASGEW record of type "P" for GW_FIRMA and number _gnr. For each of SUB01 to SUB10
    ''' that holds a number above zero, it gets a name through L_LESE_AD and binds the resulting
    ''' KEY/BEZ list to CO_BILI. _gnr is passed ByRef but is not changed here.
    ''' </summary>
    Private Sub L_HOLE_BILI(ByRef _gnr As String)
        ' An empty number leaves CO_BILI and its current items untouched.
        If _gnr = "" Then Exit Sub
        Dim cmdDB As New Odbc.OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"                                                '--- ABFRAGE DER SAETZE AUS KASGEW
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GW_FIRMA
            cmdDB.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "P"
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _gnr
            cmdDB.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmdDB
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            ' No matching record also leaves the combo as it was.
            If dtKASGEW.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        '*** Punkte leeren ***
        Dim PTDT As New DataTable
        ' _Name is shared by all ten slots and is not reset between the L_LESE_AD calls.
        Dim _Name As String = ""
        PTDT.Columns.Clear()
        ' KEY is a String column, so the integer point number is stored as its text.
        PTDT.Columns.Add("KEY", GetType(String))
        PTDT.Columns.Add("BEZ", GetType(String))
        Try
            ' Slots at zero or below are skipped and the others keep slot order. For example,
            ' SUB01 = 12, SUB02 = 0 and SUB03 = 7 give two entries, with keys "12" and "7".
            If iBSInt(dtKASGEW.Rows(0).Item("SUB01")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB01"))
                ' The short code and graphic returned by L_LESE_AD are not used here. Only the
                ' name reaches the combo.
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB01")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB02")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB02"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB02")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB03")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB03"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB03")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB04")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB04"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB04")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB05")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB05"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB05")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB06")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB06"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB06")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB07")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB07"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB07")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB08")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB08"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB08")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB09")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB09"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB09")), _Name})
            End If
            If iBSInt(dtKASGEW.Rows(0).Item("SUB10")) > 0 Then
                Dim PTNR As Integer = iBSInt(dtKASGEW.Rows(0).Item("SUB10"))
                Dim _BILIKUERZEL As String = ""
                Dim _grafik As String = ""
                L_LESE_AD(PTNR, _Name, _BILIKUERZEL, _grafik)
                PTDT.Rows.Add(New Object() {iBSInt(dtKASGEW.Rows(0).Item("SUB10")), _Name})
            End If
        Catch ex As Exception
            ' Any failure while collecting the points exits before rebinding, so CO_BILI keeps its
            ' previous data source.
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        ' The combo stores KEY as its value and shows BEZ as its text.
        CO_BILI.DataSource = PTDT
        CO_BILI.ValueMember = "KEY"
        CO_BILI.DisplayMember = "BEZ"
    End Sub

End Class
