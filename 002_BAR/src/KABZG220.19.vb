' Event handlers and helpers for a cost-type form covering several tasks: keyboard and mouse
' handling for its controls, toggling sub-cost-type compression, comparing overhead totals with
' stored factors, writing a comment into a print template, and copying surcharge factors from
' another project. The handlers share form-level state such as the KAANZ grid, the ODBC connection
' cnnPGMKAIBS, and the data adapters and tables for KABULV and KABKOA. Confirmations go through
' the same pattern each time: fill ASKText with PutItemID, reset DollarStatus to 0, call ASK, then
' read DollarStatus. After data changes, the view is refreshed through the L_HOLE_* loaders.
Imports System.Data.Odbc
Imports GL.iBSVariable
Imports GL
Imports GL.Verschiedenes

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub CB_KA0_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KA0.KeyDown

        ' Up, Down and Enter keep focus on the combo box, and key value 127 triggers the F7
        ' button. The other listed keys are caught but do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KA0.Focus()
            Case Keys.Down
                CB_KA0.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_KA0.Focus()
            Case 127
                F7.PerformClick()

            Case Keys.End
        End Select

    End Sub

    Private Sub CB_KA0_Leave(sender As Object, e As EventArgs) Handles CB_KA0.Leave
        iBS_SetStatusText("")
        Refresh()
        ' Resets the combo box to an opaque light grey (ARGB 255,240,240,240) once it loses focus.
        CB_KA0.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub tsb_UKA_Click(sender As Object, e As EventArgs) Handles tsb_UKA.Click
        ' Compression can only be switched on if at least one grid row has a non-blank HKA cell.
        ' If none does, the user is told so and the button is unchecked again before the reload
        ' below runs.
        If tsb_UKA.Checked Then
            Dim SUM As Integer = 0
            For Cp = 0 To KAANZ.Rows.Count - 1
                If iBSStr(KAANZ.Rows(Cp).Cells("HKA").Value).Trim <> "" Then SUM += 1
            Next
            If SUM = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Unterkostenarten können nicht verdichtet werden,")
                PutItemID(ASKText, "T1", "da keine Unterkostenarten vorhanden sind!")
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
                ASK()
                tsb_UKA.Checked = False
            End If
        End If

        ' The cost types are reloaded in every case, so the grid reflects the new checked state.
        ' The HKA display is rebuilt only when CB_HKA is ticked.
        L_HOLE_KA()
        If CB_HKA.Checked Then L_HKA_ANZ()

        ' The label is set after the possible forced uncheck above, so it shows the final state.
        If tsb_UKA.Checked Then
            tsb_UKA.Text = "Verdichtung Unterkostenarten (Aktiviert)"
        Else
            tsb_UKA.Text = "Verdichtung Unterkostenarten (Nicht Aktiviert)"
        End If
    End Sub

    ''' <summary>
    ''' Sums the FAK column of KABULV rows for the current firm and project, with method "A" and
    ''' numbers from 9000 upward. It then compares that sum with the BGA total of the grid and shows
    ''' the difference. It returns early, leaving the difference fields untouched, when the query
    ''' fails, finds no rows, or the factor sum is zero.
    ''' </summary>
    Public Sub L_BGK_SUM()

        Dim SumFak As Decimal = 0
        Dim DA_Comm As New OdbcCommand

        Try
            With DA_Comm
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("VERFAHREN", OdbcType.Char).Value = "A"
                .Parameters.Add("NUMMER", OdbcType.Int).Value = 8999
                .CommandType = CommandType.Text
                daKABULV.SelectCommand = DA_Comm
                dtKABULV.Clear()
                ' The table is replaced by a fresh one before filling, so rows from an earlier
                ' call are not kept.
                dtKABULV = New DataTable
                daKABULV.Fill(dtKABULV)
                If dtKABULV.Rows.Count = 0 Then Exit Sub
                For Cp = 0 To dtKABULV.Rows.Count - 1
                    SumFak += iBSDec(dtKABULV.Rows(Cp).Item("FAK"))
                Next
            End With
        Catch ex As Exception
            Exit Sub
        Finally
            If DA_Comm IsNot Nothing Then
                DA_Comm.Dispose()
            End If

        End Try

        If SumFak = 0 Then Exit Sub
        LB_BGK_DIF.Show()
        BGK_DIF.Show()
        BGK_DIF.Appearance.ForeColor = Farbe_ANZ_V
        BGK_DIF.Appearance.BackColor = Farbe_ANZ_H

        ' Worked example: BGA cells of 700 and 500.50 give GZ 1200.50. With SumFak 1300, BGK_DIF
        ' becomes -99.50 and turns light coral.
        Dim GZ As Decimal = 0
        For Cp = 0 To KAANZ.Rows.Count - 1
            GZ = GZ + iBSDec(KAANZ.Rows(Cp).Cells("BGA").Value)
        Next
        KA_BGK.Value = GZ.ToString("###,###,##0.00")
        ' The difference is computed from the formatted KA_BGK value read back through iBSDec, not
        ' from GZ directly.
        BGK_DIF.Value = (iBSDec(KA_BGK.Value) - SumFak).ToString("###,###,##0.00")
        If iBSDec(BGK_DIF.Value) < 0 Then BGK_DIF.Appearance.BackColor = Color.LightCoral

    End Sub

    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        ' The template dropdown is hidden and the comment box is stretched from the dropdown's
        ' left edge across both widths, so the comment field takes over the space of both.
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = Farbe_AKT_V
        DRUVOR_KOM.Appearance.BackColor = Farbe_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Refresh()

    End Sub

    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown

        ' Up, Down and Enter all move focus to F8. Leaving the box this way fires
        ' DRUVOR_KOM_Leave, which asks whether to save the comment.
        Select Case e.KeyValue
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()

            Case Keys.End
        End Select

    End Sub

    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave

        DRUVOR_KOM.Appearance.ForeColor = Farbe_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = Farbe_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' The template name is the part of the dropdown value before the first "-->", taken
        ' untrimmed. With no "-->", the whole value is used.
        Dim DD As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' Restores the comment box to a fixed position and width and shows the dropdown again,
        ' undoing the layout change made on Enter.
        DRUVOR_KOM.Location = New Point(392, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 194
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"

        ' The question is asked every time the box loses focus, whatever text it holds.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in die Druckvorlage")
        PutItemID(ASKText, "T3", "'" & DD(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' Only a DollarStatus of 1 writes the comment. Any other value leaves the template file
        ' unchanged.
        If DollarStatus <> 1 Then Exit Sub
        Dim LLKom As New LLKommentar
        Dim Komm As String = ""
        ' The target file is the chosen template name with the ".LST" extension, located in the
        ' DRUCKVORLAGEN folder.
        LLKom.SchreibeKommentar(DRUCKVORLAGEN & "\" & DD(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, Komm)

    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        ' Hovering highlights the button with the FTAbs colour and a bold 8-point FTAfx font, and
        ' gives it focus. MouseLeave restores FTAbi and FTAf0.
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        ' StartMerker is held True only while F8 takes focus and changes font, so any code that
        ' reads it during this change sees it set.
        StartMerker = True
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
        StartMerker = False

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        StartMerker = True
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        StartMerker = False
    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Returns through _suk the sum of the SUM cells of all grid rows whose HKA equals _knr. For
    ''' example, two rows with HKA "100" and SUM 10 and 5 give 15. A row that throws is skipped. An
    ''' error on the outer loop returns whatever had been summed so far.
    ''' </summary>
    Private Sub L_HOLE_SUK(ByRef _knr As String, ByRef _suk As Decimal)

        _suk = 0
        Try
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                Try
                    If zeile.Cells("HKA").Value = _knr Then _suk = _suk + iBSDec(zeile.Cells("SUM").Value)
                Catch ex As Exception
                    Continue For
                End Try
            Next
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub tsm_KABKA111_Click(sender As Object, e As EventArgs) Handles tsm_KABKA111.Click
        ' PROJEKT_AKT is set to the current project before the dialog opens.
        PROJEKT_AKT = PROJEKT_NR
        Dim KABKA111Frm = New KABKA111
        KABKA111Frm.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog is open, and Finally always re-enables
            ' it. If the dialog throws, the error is reported and the reload after it is skipped.
            Enabled = False
            KABKA111Frm.ShowDialog()
            KABKA111Frm.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim DerFehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_HOLE_PS()
        L_HOLE_KA()
    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim PRSUCHFrm As New PRSUCH
        PRSUCHFrm.ShowInTaskbar = False
        ' PROZUF_NR is seeded with its own name as a marker. If it is still the marker, or is
        ' empty, after the search dialog closes, no project was chosen, so it is cleared and
        ' nothing is copied.
        PROZUF_NR = "PROZUF_NR"
        Try
            Enabled = False
            PRSUCHFrm.ShowDialog()
            PRSUCHFrm.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim DerFehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Enabled = True
        End Try

        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Zuschlagsfaktoren aus dem Projekt '" & PROZUF_NR & "'")
        PutItemID(ASKText, "T1", "in das aktuelle Projekt übernommen werden?")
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
        DollarStatus = 0
        ASK()

        ' Values 0 and 1 continue with the copy, and anything above 1 cancels.
        If DollarStatus > 1 Then
            Exit Sub
        End If


        Dim SatzAnz As Integer

        Dim DA_Comm As New OdbcCommand

        Try
            With DA_Comm
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Reads the group "A" cost types of the chosen source project. Finding none is
                ' reported and stops the copy.
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROZUF_NR
                .Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                .CommandType = CommandType.Text
                daKABKOA.SelectCommand = DA_Comm
                dtKABKOA.Clear()
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                If dtKABKOA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In dem Projekt '" & PROZUF_NR & "' existieren keine Kostenarten!")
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
                    ASK()
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Exit Sub
        Finally
            If DA_Comm IsNot Nothing Then
                DA_Comm.Dispose()
            End If
        End Try


        SatzAnz = dtKABKOA.Rows.Count
        ' The loop bound is fixed when the loop starts, so the copies appended to dtKABKOA inside
        ' the loop are not visited again.
        For Cp = 0 To dtKABKOA.Rows.Count - 1
            Dim DC_Comm03 As New OdbcCommand
            Try
                With DC_Comm03
                    .Connection = cnnPGMKAIBS
                    ' First removes the current project's row with the same NUMMER, whatever its
                    ' group. A failure here is ignored and the copy still goes ahead.
                    .CommandText = "DELETE KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(Cp).Item("NUMMER")).Trim
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
            Finally
                If DC_Comm03 IsNot Nothing Then
                    DC_Comm03.Dispose()
                End If
            End Try
            ' The source row is cloned column by column and only PROJEKT is replaced. Update then
            ' sends the added row through daKABKOA's insert command.
            Dim dr1 As DataRow = dtKABKOA.Rows(Cp)
            Dim dr2 As DataRow = dtKABKOA.NewRow
            For Each dc As DataColumn In dtKABKOA.Columns
                dr2(dc.ColumnName) = dr1(dc.ColumnName)
            Next
            Try
                dr2.Item("PROJEKT") = PROJEKT_NR
                dtKABKOA.Rows.Add(dr2)
                Try
                    daKABKOA.Update(dtKABKOA)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim DerFehler = New Fehlermeldung(st, ex, False)
                    ' If Update fails, the error is reported and the method leaves immediately.
                    ' Rows copied earlier stay saved, and the summary and reload below are
                    ' skipped.
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim DerFehler = New Fehlermeldung(st, ex, False)
            Finally
            End Try
        Next

        ASKText = ""
        ' SatzAnz is the number of source rows read, not a count of rows actually written.
        PutItemID(ASKText, "T0", "Es wurden '" & SatzAnz & "' Zuschlagssätze (=Kostenarten) geändert!")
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
        ASK()
        ' Reloads the number, project and cost-type data so the form shows the copied factors.
        L_NR()
        L_HOLE_PS()
        L_HOLE_KA()
    End Sub

End Class
