' Reads and edits the KABPOS positions of one firm (PR_FIRMA) and project (PROJEKT_NR) for the
' OZANZ grid, using the shared connection cnnPGMKAIBS, adapter daKABPOS and table dtKABPOS. When a
' grid cell leaves edit mode, the column chosen by AE_FELD is copied into the matching KABPOS row,
' which is fetched by OZ and then handed to daKABPOS.Update. F5 asks for confirmation through
' ASKText/ASK/DollarStatus, sets KZ_WIEVOR for every position of the project in one UPDATE, and
' then reloads the list through L_OZ_LIST. L_OZ_LESEN fills dtKABPOS with the project's positions
' ordered by OZ and publishes their count in HITS.
Imports System.Data.Odbc
Imports iBS.DatenServices
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports GL.DBZugriff
Imports iBS.Iverwendung
Imports iBS.DatenServices.DBZugriff
Imports iBS.Strings.Suchen
Imports iBS.Strings
Imports iBS

Partial Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes one edited grid value back to its KABPOS row. AE_FELD picks both the grid cell that
    ''' is read and the database column that is set. A code not listed here leaves the fetched row
    ''' unchanged, so the later Update has no change to write.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles OZANZ.AfterExitEditMode

        ' While StartMerker is set, edits are ignored and nothing reaches the database.
        If StartMerker Then
            Exit Sub
        End If

        ' Only the local that matches AE_FELD is filled; the others keep these defaults and are
        ' not used.
        Dim ENTRYDEC As Decimal = 0
        Dim ENTRYDECSTD As Decimal = 0
        Dim ENTRYSTR As String = ""
        Dim ENTRYSTRSTD As String = ""
        Dim ENTRYBOOL As Boolean = False
        Dim ENTRYINT As Integer = 0

        If AE_FELD = "01" Then
            ENTRYDEC = GL.iBSDec(OZANZ.ActiveRow.Cells("LVME").Value)
        ElseIf AE_FELD = "02" Then
            ENTRYDEC = GL.iBSDec(OZANZ.ActiveRow.Cells("VAME").Value)
        ElseIf AE_FELD = "03" Then
            ENTRYSTR = GL.iBSStr(OZANZ.ActiveRow.Cells("ME__").Value)
        ElseIf AE_FELD = "10" Then
            ENTRYDEC = GL.iBSDec(OZANZ.ActiveRow.Cells("FEST").Value)
        ElseIf AE_FELD = "11" Then
            ENTRYDEC = GL.iBSDec(OZANZ.ActiveRow.Cells("EPFA").Value)
        ElseIf AE_FELD = "20" Then
            If GL.iBSBool(OZANZ.ActiveRow.Cells("EFB_").Value) = True Then
                ENTRYBOOL = True
            Else
                ENTRYBOOL = False
            End If
        ElseIf AE_FELD = "21" Then
            If GL.iBSBool(OZANZ.ActiveRow.Cells("BP__").Value) = True Then
                ENTRYBOOL = True
            Else
                ENTRYBOOL = False
            End If
        ElseIf AE_FELD = "25" Then
            ENTRYDEC = GL.iBSDec(OZANZ.ActiveRow.Cells("PROZ").Value)
        ElseIf AE_FELD = "30" Then
            If GL.iBSBool(OZANZ.ActiveRow.Cells("MAUS").Value) = True Then
                ENTRYBOOL = True
            Else
                ENTRYBOOL = False
            End If
        ElseIf AE_FELD = "05" Then
            ENTRYINT = GL.iBSInt(OZANZ.ActiveRow.Cells("NANR").Value)
        ElseIf AE_FELD = "35" Then
            ENTRYSTRSTD = GL.iBSStr(OZANZ.ActiveRow.Cells("DRUCK_OZ").Value)
        End If

        Dim cmdKABPOS = New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' Fetches the row keyed by firm, project and the active row's OZ. If no row matches,
            ' Rows(0) below throws, the Catch reports it, and the Update step is skipped.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            ' A new DataTable replaces dtKABPOS, so after an edit it holds only this one row
            ' rather than the list loaded by L_OZ_LESEN.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If AE_FELD = "01" Then
                dtKABPOS.Rows(0)("LV_MENGE") = ENTRYDEC
            ElseIf AE_FELD = "02" Then
                dtKABPOS.Rows(0)("VA_MENGE") = ENTRYDEC
            ElseIf AE_FELD = "03" Then
                dtKABPOS.Rows(0)("DIM") = ENTRYSTR
            ElseIf AE_FELD = "10" Then
                dtKABPOS.Rows(0)("EP_ZIEL") = ENTRYDEC
                ' KZ_ZIEL follows EP_ZIEL: entering 0 clears the flag to "", and any other value,
                ' such as 12.50, sets it to "A".
                If ENTRYDEC = 0 Then
                    dtKABPOS.Rows(0)("KZ_ZIEL") = ""
                Else
                    dtKABPOS.Rows(0)("KZ_ZIEL") = "A"
                End If
            ElseIf AE_FELD = "11" Then
                dtKABPOS.Rows(0)("EP_FAK") = ENTRYDEC
            ElseIf AE_FELD = "20" Then
                If ENTRYBOOL = True Then
                    dtKABPOS.Rows(0)("KZ_WIEVOR") = GL.iBSDBBool(True)
                Else
                    dtKABPOS.Rows(0)("KZ_WIEVOR") = GL.iBSDBBool(False)
                End If
            ElseIf AE_FELD = "21" Then
                If ENTRYBOOL = True Then
                    dtKABPOS.Rows(0)("KZ_KAL") = GL.iBSDBBool(True)
                Else
                    dtKABPOS.Rows(0)("KZ_KAL") = GL.iBSDBBool(False)
                End If
            ElseIf AE_FELD = "25" Then
                dtKABPOS.Rows(0)("PROZENT") = ENTRYDEC
                ' The percentage is applied to the stored EP_ZIEL to refresh only the grid cell
                ' EPFN. No database column is written for it.
                ENTRYDECSTD = GL.iBSDec(dtKABPOS.Rows(0)("EP_ZIEL"))
                ' Example: with EP_ZIEL 200 and PROZ 5, the result is 200 + 200*5/100 = 210, shown
                ' as "210.00". Rounding is to 2 decimals, with midpoints rounded away from zero.
                OZANZ.ActiveRow.Cells("EPFN").Value = Math.Round(ENTRYDECSTD + (ENTRYDECSTD * ENTRYDEC / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            ElseIf AE_FELD = "30" Then
                If ENTRYBOOL = True Then
                    ' KZ_MAS_AUS is stored as the literal "T" or "F". It does not go through
                    ' GL.iBSDBBool like KZ_WIEVOR and KZ_KAL.
                    dtKABPOS.Rows(0)("KZ_MAS_AUS") = "T"
                Else
                    dtKABPOS.Rows(0)("KZ_MAS_AUS") = "F"
                End If
            ElseIf AE_FELD = "05" Then
                dtKABPOS.Rows(0)("NACH_NR") = ENTRYINT
            ElseIf AE_FELD = "35" Then
                dtKABPOS.Rows(0)("DRUCK_OZ") = ENTRYSTRSTD
            End If
        Catch ex As Exception
            ' On any failure the error is reported and the method exits before Update. Finally
            ' still disposes the command.
            Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdKABPOS.Dispose()
        End Try

        Try
            ' Update runs in its own Try, so a failed write is reported separately from a failed
            ' read.
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sets or clears KZ_WIEVOR (EFB) on all positions of the project. EFBKZ records which of the
    ''' two directions was chosen from the caption.
    ''' </summary>
    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        ASKText = ""
        Dim EFBKZ As String = ""
        ' The button caption decides the direction, so it must match the text set in both branches
        ' below exactly. The caption is flipped only after the update has run.
        If F5.Text = "F5: Alle Markieren [EFB]" Then
            PutItemID(ASKText, "T0", "Sollen alle Positionen als EFB Positionen markiert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            EFBKZ = "T"
        Else
            PutItemID(ASKText, "T0", "Sollen alle Positionen als EFB Positionen demarkiert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            EFBKZ = "F"
        End If
        ' DollarStatus is reset before ASK, so a stale value cannot cancel the action. Any value
        ' above 1 after the dialog ends the method without changes.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then
            Exit Sub
        End If

        Dim cmdKABPOS = New OdbcCommand
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.Parameters.Clear()
            ' ODBC "?" placeholders are bound by position, so the KZ_WIEVOR parameter must be
            ' added before FIRMA and PROJEKT. The update covers every position of the project,
            ' whatever its KZ_STUFE.
            cmdKABPOS.CommandText = "UPDATE KABPOS SET KZ_WIEVOR = ? WHERE FIRMA = ? AND PROJEKT = ?"
            If EFBKZ = "T" Then
                MacheCmdParameterBool(cmdKABPOS, "KZ_WIEVOR", True)
            Else
                MacheCmdParameterBool(cmdKABPOS, "KZ_WIEVOR", False)
            End If

            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.CommandType = CommandType.Text
            cmdKABPOS.ExecuteNonQuery()
            ' The caption is switched only after ExecuteNonQuery succeeds. A failed update
            ' therefore leaves the button offering the same direction again.
            If EFBKZ = "T" Then
                F5.Text = "F5: Alle Demarkieren [EFB]"
            Else
                F5.Text = "F5: Alle Markieren [EFB]"
            End If

        Catch ex As Exception
            Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            cmdKABPOS.Dispose()
        End Try
        ' The list is reloaded after the Try block, so this also happens when the update failed.
        L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' Loads the project's positions into dtKABPOS ordered by OZ and sets HITS to their count.
    ''' MitStufen decides whether rows flagged as KZ_STUFE are included.
    ''' </summary>
    Private Sub L_OZ_LESEN()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim cmdKABPOS = New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' When MitStufen is False, a fourth placeholder filters KZ_STUFE to false. Its
            ' parameter is added last so that it binds to that placeholder.
            If MitStufen = True Then
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            Else
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            End If
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' Only rows whose OZ compares greater than this fixed string are read. The comparison
            ' follows the database's ordering of character values.
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            If MitStufen = False Then
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
            End If
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' If the project has no positions, a message is shown, HITS becomes 0, and ANZ_OZ and
            ' L_PB_ANZ are left untouched.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In diesem Projekt sind keine Positionen vorhanden!")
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
                HITS = 0
                Exit Sub
            End If
            ' The row count is stored in HITS, shown in ANZ_OZ and passed to L_PB_ANZ with "EIN".
            HITS = dtKABPOS.Rows.Count
            ANZ_OZ.Value = HITS
            L_PB_ANZ("EIN", HITS)
        Catch ex As Exception
            Dim FF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdKABPOS.Dispose()
        End Try


    End Sub

End Class
