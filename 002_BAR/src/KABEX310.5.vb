' Handles the F3 button of the KABEX310 form, which copies or moves the entries marked in the
' MEANZ grid to a target sheet or position. At level 2 the work goes to L_BL_F3. Otherwise the
' handler reads the target sheet's KABMEK row to refuse a locked sheet and to choose an MKZ code,
' then checks the target position and the marks. Marks are toggled from selected cells and must
' pass the VOR/NAE checks and be non-empty. Within one project a dialog offers copy, move to
' position or move to sheet, while across projects L_ME_F3 copies directly. Moves update KABMED
' one row at a time and then call L_KABEX310_ANZ on the owning KABME310 form.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Printing
Imports Infragistics.Win
Imports System.Threading
Imports CYLARIA.ENTW.iBS
Imports GL.UFModule
Imports GL.GLModule

Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each validation failure shows a one-button warning through ASK and leaves the method with
    ''' nothing written. Every ASK call follows one pattern: ASKText is rebuilt from text lines T0
    ''' to T5 and buttons B0 to B5, BI is "W" for warnings and "?" for the question, and
    ''' DollarStatus is reset to 0 before the call.
    ''' </summary>
    Private Sub F3_Click(Sender As Object, e As EventArgs) Handles F3.Click

        ' Level 2 uses its own routine L_BL_F3 and skips every check below.
        If ebene = 2 Then
            L_BL_F3()

            Exit Sub
        End If

        Dim GRS As Color
        Dim s As Boolean

        ' Loads the target sheet's KABMEK row for the current company and project, keyed by the
        ' trimmed BLATT_NEU text. dtKABMEK is read again below to choose MKZ.
        Dim cmdDB1 As OdbcCommand = New OdbcCommand
        cmdDB1.Parameters.Clear()

        Try
            cmdDB1.Connection = cnnPGMKAIBS
            cmdDB1.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdDB1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB1.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT_NEU.Text).Trim
            cmdDB1.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdDB1
            dtKABMEK = New DataTable
            dtKABMEK.Clear()
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count > 0 Then
                ' A set ERL_KZ flag on the target sheet blocks the operation before any mark in
                ' the grid is touched.
                If iBSBool(dtKABMEK.Rows(0).Item("ERL_KZ")) = True Then
                    '++
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kopieren nicht möglich, da das Zielblatt '" & BLATT_NEU.Text & "' gesperrt ist!")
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
                    DollarStatus = 0
                    ASK()
                    '++

                    Exit Sub
                End If
            End If

        Catch ex As Exception
        Finally
            ' Errors in the lookup are caught without a message, so the click carries on to the
            ' checks below. The command is disposed either way.
            If cmdDB1 IsNot Nothing Then cmdDB1.Dispose()
        End Try

        ' MKZ is the value written to KABMED.MKZ when entries move to another sheet. The first set
        ' flag wins in the order FA_MENGE, LV_MENGE, VA_MENGE, GS_MENGE, giving 3, 1, 2 or 9. With
        ' no row, no set flag or a read error it stays 3. Example: LV_MENGE and GS_MENGE both set
        ' gives 1.
        Dim MKZ As Integer = 3

        Try

            If dtKABMEK.Rows.Count > 0 Then
                If iBSBool(dtKABMEK.Rows(0).Item("FA_MENGE")) = True Then
                    MKZ = 3
                ElseIf iBSBool(dtKABMEK.Rows(0).Item("LV_MENGE")) = True Then
                    MKZ = 1
                ElseIf iBSBool(dtKABMEK.Rows(0).Item("VA_MENGE")) = True Then
                    MKZ = 2
                ElseIf iBSBool(dtKABMEK.Rows(0).Item("GS_MENGE")) = True Then
                    MKZ = 9
                End If
            End If

        Catch ex As Exception
        End Try

        ' KAS113_LSHIFT is given POSITION_REF and the G_ fields. An empty G_POS right after the
        ' call means the target is a level heading, and the click stops with a warning.
        KAS113_LSHIFT(POSITION_REF, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        If G_POS = "" Then
            '++
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Die eingestellte Zielposition ist eine Stufenüberschrift!")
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
            DollarStatus = 0
            ASK()
            '++

            Exit Sub
        End If

        ' Selecting any of the nine listed cells of a row toggles its MAR mark, and those cells
        ' are then deselected, so a row selected again on a later click flips back. Rows with no
        ' selected cell keep their mark.
        For Each row As UltraGridRow In MEANZ.Rows
            If row.Cells("ADR").Selected = True Or row.Cells("TEK").Selected = True Or row.Cells("ERG").Selected = True Or
             row.Cells("BNR").Selected = True Or row.Cells("KZ_").Selected = True Or row.Cells("KOM").Selected = True Or
             row.Cells("FNR").Selected = True Or row.Cells("HEG").Selected = True Or row.Cells("ZSU").Selected = True Then
                If row.Cells("MAR").Value = True Then
                    row.Cells("MAR").Value = False
                Else
                    row.Cells("MAR").Value = True
                End If
                row.Cells("ADR").Selected = False
                row.Cells("TEK").Selected = False
                row.Cells("ERG").Selected = False
                row.Cells("BNR").Selected = False
                row.Cells("KZ_").Selected = False
                row.Cells("KOM").Selected = False
                row.Cells("FNR").Selected = False
                row.Cells("HEG").Selected = False
                row.Cells("ZSU").Selected = False
            End If
        Next

        Dim i As Integer = 0
        s = True
        ' Counts the marked entries in i. While i is still 0, a marked row with a non-empty VOR is
        ' refused. The first counted entry must therefore have an empty VOR. A refused row gets a
        ' warning, and nothing is copied or moved.
        For Each row As UltraGridRow In MEANZ.Rows
            If row.Cells("MAR").Value = True Then
                If i = 0 And row.Cells("VOR").Value <> "" Then
                    '++
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Markieren Sie bitte alle 'zusammenhängenden' Ansätze!")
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
                    DollarStatus = 0
                    ASK()
                    '++

                    Exit Sub
                Else
                    i = i + 1
                End If
                ' s follows only the last marked row and ends True when that row's NAE is empty.
                ' Example: marking A (VOR empty, NAE "B") and then B (VOR "A", NAE empty) gives i
                ' = 2 and s = True. Marking A alone leaves s = False and triggers the warning
                ' below.
                If row.Cells("NAE").Value = "" Then
                    s = True
                Else
                    s = False
                End If
            End If
        Next

        ' A marked run that ends on a row with a non-empty NAE is refused here.
        If s = False Then
            '++
            ASKText = ""
            PutItemID(ASKText, "T0", "Markieren Sie bitte alle 'zusammenhängenden' Ansätze!")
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
            DollarStatus = 0
            ASK()
            '++

            Exit Sub
        End If

        Dim ANR_ALT As String = ""

        ' i can still be 0 here only when no row is marked, because s then keeps its starting
        ' value True and passes the check above.
        If i = 0 Then
            '++
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Ansatz markiert!")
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
            DollarStatus = 0
            ASK()
            '++
            Exit Sub
        End If

        ' GRS keeps the button colour so that each later exit can restore it. Refresh repaints the
        ' form at once, so the green shows during the 100 ms pause and the work that follows.
        GRS = F3.BackColor
        F3.BackColor = Color.LightGreen
        Refresh()
        Thread.Sleep(100)

        ' RIndUeb saves IndUeb so that INDEX_NEU applies to this one operation only. Values 0 to 5
        ' are taken. Any other value, for example 7 or -1, makes INDEX_NEU show the current IndUeb
        ' again.
        RIndUeb = IndUeb
        If iBSInt(INDEX_NEU.Text) >= 0 And iBSInt(INDEX_NEU.Text) < 6 Then
            IndUeb = iBSInt(INDEX_NEU.Text)
        Else
            INDEX_NEU.Text = IndUeb.ToString("#0")
        End If

        ' The user is asked only within the same project. Across projects the flow drops to
        ' L_ME_F3 below, so moving is offered only inside one project.
        If PROJEKT_NR = PROJEKT_REF Then

            ' The call is repeated so that G_DROZ, shown on the move-to-position button, reflects
            ' POSITION_REF at this point.
            KAS113_LSHIFT(POSITION_REF, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die '" & i & "' markierten Ansätze kopiert [Ab Zieladresse=" & ADRESSE_NEU.Text & "/Index=" & IndUeb & "] oder verschoben werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "ACHTUNG:")
            PutItemID(ASKText, "T3", "Beim Verschieben sind die Ansätze der Quellposition anschließend nicht mehr vorhanden!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "Kopieren")
            PutItemID(ASKText, "B1", "In Zielposition '" & G_DROZ & "' verschieben")
            PutItemID(ASKText, "B2", "In Zielblattnummer '" & BLATT_NEU.Text & "' verschieben")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' DollarStatus values 1 to 4 match buttons B0 to B3, as the case labels show.
            Select Case DollarStatus
                Case 1 'Kopieren
                    ' L_ME_F3 runs with the temporary IndUeb still in place, and the index is
                    ' restored only after it returns.
                    L_ME_F3()
                    IndUeb = RIndUeb
                    INDEX_NEU.Text = IndUeb.ToString("#0")
                    If tsm_NFE.Checked = True Then F2.PerformClick()
                    F3.BackColor = GRS
                    Exit Sub
                Case 2 'In Zielposition verschieben
                    ' Each marked row is moved by its own UPDATE, which sets KABMED.OZ to
                    ' POSITION_REF for the matching company, project and ADR address. A failing
                    ' UPDATE is skipped without a message and the loop goes on.
                    For Each row As UltraGridRow In MEANZ.Rows
                        If row.Cells("MAR").Value = True Then

                            Dim cmdDB As OdbcCommand = New OdbcCommand

                            Try
                                cmdDB.Connection = cnnPGMKAIBS
                                cmdDB.Parameters.Clear()
                                cmdDB.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = POSITION_REF
                                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                cmdDB.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(row.Cells("ADR").Value)
                                cmdDB.CommandType = CommandType.Text
                                cmdDB.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If cmdDB IsNot Nothing Then cmdDB.Dispose()
                            End Try

                        End If
                        ' Selection and MAR are cleared on every row here, marked or not, so the
                        ' grid starts the next click with no marks.
                        row.Selected = False
                        row.Cells("MAR").Value = False
                    Next

                    Try
                        ' The call to L_KABEX310_ANZ follows all updates. If the cast of Owner or
                        ' the call itself throws, the error is ignored.
                        CType(Owner, KABME310).L_KABEX310_ANZ()
                    Catch ex As Exception
                    End Try

                    IndUeb = RIndUeb
                    INDEX_NEU.Text = IndUeb.ToString("#0")
                    If tsm_NFE.Checked = True Then F2.PerformClick()
                    F3.BackColor = GRS

                    Exit Sub
                Case 3 'In Zielblatt verschieben
                    ' A move to another sheet needs a sheet number. An empty BLATT_NEU gives a
                    ' warning, puts the focus back on the field and restores the index and the
                    ' colour.
                    If BLATT_NEU.Text = "" Then
                        '++
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben keine Zielblattnummer eingegeben!")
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
                        DollarStatus = 0
                        ASK()
                        '++

                        BLATT_NEU.Focus()
                        IndUeb = RIndUeb
                        INDEX_NEU.Text = IndUeb.ToString("#0")
                        F3.BackColor = GRS
                        If tsm_NFE.Checked = True Then F2.PerformClick()
                        Exit Sub
                    End If

                    For Each row As UltraGridRow In MEANZ.Rows
                        If row.Cells("MAR").Value = True Then

                            Dim cmdDB As OdbcCommand = New OdbcCommand

                            Try
                                cmdDB.Connection = cnnPGMKAIBS
                                cmdDB.Parameters.Clear()
                                ' Unlike the position move, this UPDATE also writes MKZ from the
                                ' target sheet's flags, and only marked rows are unmarked
                                ' afterwards.
                                cmdDB.CommandText = "UPDATE KABMED SET BLATT = ?, MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                cmdDB.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT_NEU.Text
                                cmdDB.Parameters.Add("MKZ", OdbcType.Int).Value = MKZ
                                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                cmdDB.Parameters.Add("ADRESSE", OdbcType.Char).Value = row.Cells("ADR").Value
                                cmdDB.CommandType = CommandType.Text
                                cmdDB.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If cmdDB IsNot Nothing Then cmdDB.Dispose()
                            End Try

                            row.Selected = False
                            row.Cells("MAR").Value = False

                        End If

                    Next

                    Try
                        CType(Owner, KABME310).L_KABEX310_ANZ()
                    Catch ex As Exception
                    End Try

                    If tsm_NFE.Checked = True Then F2.PerformClick()
                    IndUeb = RIndUeb
                    INDEX_NEU.Text = IndUeb.ToString("#0")
                    F3.BackColor = GRS

                    Exit Sub

                ' Abort restores the index and the colour without touching the grid or the tables,
                ' and the F2 click is not raised on this path.
                Case 4 'Abbrechen
                    IndUeb = RIndUeb
                    INDEX_NEU.Text = IndUeb.ToString("#0")
                    F3.BackColor = GRS
                    Exit Sub
            End Select

        End If

        ' Across projects the copy runs without a dialog, using IndUeb as set from INDEX_NEU
        ' above.
        L_ME_F3()

        ' This restore is reached only when the projects differ. Every same-project branch exits
        ' before it and restores IndUeb itself.
        IndUeb = RIndUeb
        INDEX_NEU.Text = IndUeb.ToString("#0")

        ' When tsm_NFE is checked, the F2 button's click is raised after the operation, as on the
        ' copy and move paths.
        If tsm_NFE.Checked = True Then F2.PerformClick()

        F3.BackColor = GRS

    End Sub

End Class
