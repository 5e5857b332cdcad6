' Code-behind for the KABEU111 form. L_PB_ANZ shows and resets the UPB progress bar, and L_HOLE_PA
' fills the DD_PA combo box with the project's position types from KABPOA. When DD_PA is left, the
' chosen number can be copied into the PABAR1/PABAR2 fields. tsb_QZ_Click runs a confirmed text
' substitution over the KT and LT cells of the EXANZ grid. The Calvavel panel slides in and out
' and has file pickers. Every user dialog is built the same way: reset the shared ASKText, fill
' its T0–T5, B0–B5 and BI items with PutItemID, zero DollarStatus, call ASK, then read
' DollarStatus.
Option Explicit On
Option Strict Off

Imports System.Windows.Forms
Imports GL
Imports FE
Imports BE
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports BIT
Imports INFO
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' An ART of "AUS" only hides the bar. Any other ART resets the bar to zero, shows it and sets
    ''' its range to V_MAX, so callers must pass the step count they plan to perform.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else

            ' The value is set to zero before Maximum changes, so the bar starts empty even when
            ' an earlier run left it partly filled.
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX

            ' UPB_WiN chooses between the themed look and the fixed UPB_FARBE_V/UPB_FARBE_H
            ' colours. Making the themed element transparent is what lets the custom fore and back
            ' colours show.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' With a step of 1, each step advances the bar by one unit, so V_MAX steps fill it.
            UPB.Step = 1

        End If

    End Sub

    'TopMenü Einstellungen Handles Part of EB PGONAME
    Private Sub tsm_LVADD_Click(sender As System.Object, e As System.EventArgs) Handles tsm_LVADD.Click
        ' Clicking this menu entry only opens the tsm_OPTIONEN drop-down instead of doing its own
        ' work.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        ' Hover highlight: the colour switches to FTAbs and the font to 8pt bold FTAfx. The button
        ' also takes focus, so pointing at it is enough to move the focus there.
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        ' Restores the normal colour FTAbi and font FTAf0 that the MouseEnter handler replaced.
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Same hover highlight and focus move as for F2.
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        ' Undoes the F7 hover highlight.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        ' Same hover highlight and focus move as for F2.
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    'XX Handles Part of EB PGONAME
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        ' Undoes the F8 hover highlight.
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    'TopMenü Info Handles Part of EB PGONAME
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        ' Forwards to the tsm_INFO item's click handler, so both menu entries act the same.
        Call tsm_INFO.PerformClick()
    End Sub

    'TopMenü Info Handles Part of EB PGONAME
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click, tsm_I_Höhne.Click
        ' Each of these info handlers serves two menu items and opens the address with the
        ' system's default handler for it.
        Process.Start("http://www.software-vendor.example/")
    End Sub

    'TopMenü Info Handles Part of EB PGONAME
    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click, tsm_I_Breukel.Click
        Process.Start("http://www.software-vendor.example/")
    End Sub

    'TopMenü Info Handles Part of EB PGONAME
    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click, tsm_I_Bumb.Click
        Process.Start("http://www.software-vendor.example/")
    End Sub

    'TopMenü Info Handles Part of EB PGONAME
    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        Process.Start("http://www.software-vendor.example/")
    End Sub

    'Part of EB PGONAME
    Private Sub PAEX1_Enter(sender As Object, e As EventArgs) Handles PAEX1.Enter
        ' On entry the field gets the active colours FARBE_AKT_V/FARBE_AKT_H and a status hint.
        ' Leave resets both. Refresh repaints at once.
        PAEX1.Appearance.ForeColor = FARBE_AKT_V
        PAEX1.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Positionsartentext aus Excel z.B. 'Option'.")
        Me.Refresh()

    End Sub

    'Part of EB PGONAME
    Private Sub PAEX1_KeyDown(sender As Object, e As KeyEventArgs) Handles PAEX1.KeyDown
        ' Keyboard order of the mapping fields: NEU_SP8, PAEX1, PABAR1, PAEX2, PABAR2, CB_EP. Up
        ' goes back one step; Down and Enter go forward one. Key value 127 triggers F7. The other
        ' listed keys are matched but do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                Call NEU_SP8.Focus()
            Case Keys.Down
                Call PABAR1.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Call PABAR1.Focus() 'von oben aus Excel umgestellt.
            Case 127
                Call F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    'Part of EB PGONAME
    Private Sub PAEX1_Leave(sender As Object, e As EventArgs) Handles PAEX1.Leave
        ' Returns the field to the display colours FARBE_ANZ_V/FARBE_ANZ_H and clears the status
        ' text set on entry.
        PAEX1.Appearance.ForeColor = FARBE_ANZ_V
        PAEX1.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    'Part of EB PGONAME
    Private Sub PABAR1_Enter(sender As Object, e As EventArgs) Handles PABAR1.Enter
        ' Same highlight and hint pattern as PAEX1, with a hint about mapping to the BAR position
        ' type.
        PABAR1.Appearance.ForeColor = FARBE_AKT_V
        PABAR1.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Die Positionsart aus Excel wird beim Importieren auf diese Positionsart (01,02,...) der BAR umgesetzt.")
        Me.Refresh()

    End Sub

    'Part of EB PGONAME
    Private Sub PABAR1_KeyDown(sender As Object, e As KeyEventArgs) Handles PABAR1.KeyDown
        ' Up returns to PAEX1. Down and Enter move on to PAEX2.
        Select Case e.KeyValue
            Case Keys.Up
                Call PAEX1.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Down
                Call PAEX2.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Call PAEX2.Focus() 'von oben aus Excel umgestellt.
            Case 127
                Call F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    'Part of EB PGONAME
    Private Sub PABAR1_Leave(sender As Object, e As EventArgs) Handles PABAR1.Leave
        ' Resets the colours and the status text set in PABAR1_Enter.
        PABAR1.Appearance.ForeColor = FARBE_ANZ_V
        PABAR1.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    'Part of EB PGONAME
    Private Sub PAEX2_Enter(sender As Object, e As EventArgs) Handles PAEX2.Enter
        ' Highlight and hint for the second Excel position type text.
        PAEX2.Appearance.ForeColor = FARBE_AKT_V
        PAEX2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Positionsartentext aus Excel z.B. 'Option'.")
        Me.Refresh()

    End Sub

    'Part of EB PGONAME
    Private Sub PAEX2_KeyDown(sender As Object, e As KeyEventArgs) Handles PAEX2.KeyDown
        ' Up returns to PABAR1. Down and Enter move on to PABAR2.
        Select Case e.KeyValue
            Case Keys.Up
                Call PABAR1.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Down
                Call PABAR2.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Call PABAR2.Focus() 'von oben aus Excel umgestellt.
            Case 127
                Call F7.PerformClick()
            Case Keys.End
        End Select


    End Sub

    'Part of EB PGONAME
    Private Sub PAEX2_Leave(sender As Object, e As EventArgs) Handles PAEX2.Leave
        ' Resets the colours and the status text set in PAEX2_Enter.
        PAEX2.Appearance.ForeColor = FARBE_ANZ_V
        PAEX2.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    'Part of EB PGONAME
    Private Sub PABAR2_Enter(sender As Object, e As EventArgs) Handles PABAR2.Enter
        ' Highlight and hint for the second BAR position type.
        PABAR2.Appearance.ForeColor = FARBE_AKT_V
        PABAR2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Die Positionsart aus Excel wird beim Importieren auf diese Positionsart (01,02,...) der BAR umgesetzt.")
        Me.Refresh()

    End Sub

    'Part of EB PGONAME
    Private Sub PABAR2_KeyDown(sender As Object, e As KeyEventArgs) Handles PABAR2.KeyDown
        ' Up returns to PAEX2. Down and Enter leave the mapping block for CB_EP.
        Select Case e.KeyValue
            Case Keys.Up
                Call PAEX2.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Down
                Call CB_EP.Focus() 'von oben aus Excel umgestellt.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Call CB_EP.Focus() 'von oben aus Excel umgestellt.
            Case 127
                Call F7.PerformClick()
            Case Keys.End
        End Select


    End Sub

    'Part of EB PGONAME
    Private Sub PABAR2_Leave(sender As Object, e As EventArgs) Handles PABAR2.Leave
        ' Resets the colours and the status text set in PABAR2_Enter.
        PABAR2.Appearance.ForeColor = FARBE_ANZ_V
        PABAR2.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    'Handles Tabpage ZEICHENERSETZEN
    Private Sub tsb_QZ_Click(sender As Object, e As EventArgs) Handles tsb_QZ.Click


        ' The checks run in order: empty source, then empty target, then identical strings. Each
        ' failure shows a one-button notice and puts focus on the field to correct, and nothing in
        ' the grid changes.
        If tstb_Q.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Quellzeichenkette eingegeben.")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            tstb_Q.Focus()
        ElseIf tstb_Z.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Zielzeichenkette eingegeben.")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            tstb_Z.Focus()
        ElseIf tstb_Q.Text = tstb_Z.Text Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Quellzeichenkette und Zielzeichenkette sind identisch!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            tstb_Z.Focus()
        Else
            ASKText = ""
            ' This confirmation has two buttons, OK and Abbruch, and uses the "?" icon instead of
            ' "I".
            PutItemID(ASKText, "T0", "Soll die Zeichenkette '" & tstb_Q.Text & "' in die Zeichenkette '" & tstb_Z.Text & "' gewandelt werden?")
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
            DollarStatus = 0
            ASK()

            ' Any DollarStatus above 1, which the code takes as choosing Abbruch, ends the method
            ' before any cell is touched.
            If DollarStatus > 1 Then Exit Sub

            Dim anzahl As Integer = 0

            ' Each row gets at most one substitution. If KT contains the source string, only KT is
            ' changed. LT is changed only when KT does not contain it.
            For i As Integer = 0 To EXANZ.Rows.Count - 1

                ' The cell text is trimmed before searching and replacing, so the written value
                ' also loses its leading and trailing blanks.
                If iBSStr(EXANZ.Rows(i).Cells("KT").Text).Trim.IndexOf(tstb_Q.Text) >= 0 Then
                    ' anzahl counts rows, not occurrences. For example, replacing "-" with "/" in
                    ' KT "A-B-C" gives "A/B/C" and adds 1.
                    anzahl += 1
                    EXANZ.Rows(i).Cells("KT").Value = iBSStr(EXANZ.Rows(i).Cells("KT").Text).Trim.Replace(tstb_Q.Text, tstb_Z.Text)
                ElseIf iBSStr(EXANZ.Rows(i).Cells("LT").Text).Trim.IndexOf(tstb_Q.Text) >= 0 Then
                    anzahl += 1
                    EXANZ.Rows(i).Cells("LT").Value = iBSStr(EXANZ.Rows(i).Cells("LT").Text).Trim.Replace(tstb_Q.Text, tstb_Z.Text)
                End If

            Next

            ASKText = ""
            ' Reports the number of changed rows, zero included, with the "!" icon.
            PutItemID(ASKText, "T0", "Es wurden '" & anzahl & "' Textersetzungen gefunden und durchgeführt.")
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

        End If

    End Sub

    ''' <summary>
    ''' Runs a parameterised query for the current PR_FIRMA and PROJEKT_NR, replaces dtKABPOA with
    ''' the result and rebuilds the DD_PA list. DD_PA_Leave later reads the numbers back from that
    ''' list.
    ''' </summary>
    Public Sub L_HOLE_PA()
        '*******************************************************************************************************************************
        '* Procedure:      L_HOLE_PA
        '*
        '* Beschreibung:   Hole alle diesem Projekt zugeordneten Positionsarten aus KABPOA für die ComboBox DD_PA.
        '*******************************************************************************************************************************
        Dim cmd As New OdbcCommand

        Try
            ' Uses the shared connection cnnPGMKAIBS and only sets it on the command, so the
            ' connection must already be usable. Its lifetime is managed elsewhere.
            cmd.Connection = cnnPGMKAIBS
            '*******************************************************************************************************************************
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            ' ODBC parameters bind by position. They must be added in the same order as the
            ' question marks: FIRMA first, then PROJEKT.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            '*******************************************************************************************************************************
            dtKABPOA = New DataTable
            ' A fresh DataTable is created before Fill, so rows from an earlier project do not
            ' pile up.
            daKABPOA.Fill(dtKABPOA)
            '*******************************************************************************************************************************

            DD_PA.Items.Clear()
            DD_PA.ForeColor = Color.Blue

            Dim s As String = ""

            ' The empty first entry lets the user pick no position type. Its text has no "·", so
            ' DD_PA_Leave turns it into an empty value.
            DD_PA.Items.Add(s)

            For i As Integer = 0 To dtKABPOA.Rows.Count - 1

                If iBSStr(dtKABPOA.Rows(i)("KURZ")).Trim = "" Then
                    ' Entry format: the number padded to three digits, "·", the name, and the
                    ' short name in brackets if one exists. For example, NUMMER 5, BEZEICHNUNG
                    ' "Option", KURZ "OP" gives "005 · Option (OP)".
                    s = iBSInt(dtKABPOA.Rows(i)("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(i)("BEZEICHNUNG")).Trim
                Else
                    s = iBSInt(dtKABPOA.Rows(i)("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(i)("BEZEICHNUNG")).Trim & " (" & iBSStr(dtKABPOA.Rows(i)("KURZ")).Trim & ")"
                End If

                ' Only one marker is appended. NEP is checked first, so a row flagged both NEP and
                ' NURTEXT shows only "(***NEP)".
                If iBSBool(dtKABPOA.Rows(i)("NEP")) = True Then
                    s += " (***NEP)"
                ElseIf iBSBool(dtKABPOA.Rows(i)("NURTEXT")) = True Then
                    s += " (***Textposition)"
                End If

                DD_PA.Items.Add(s)

            Next


        Catch ex As Exception

            ' Any failure in the query or the list build is handed to Fehlermeldung. DD_PA may
            ' then hold a partial list.
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' The command is disposed in every case. The shared connection stays open.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

    'Positionsersetzungen Part of EB PGONAME
    Private Sub DD_PA_Leave(sender As Object, e As EventArgs) Handles DD_PA.Leave

        ' This runs when DD_PA is left, so the question is asked once per visit of the
        ' field.
        ASKText = ""
        ' Four buttons: Beide, 1.Feld, 2.Feld, Kein Feld. The branches below read DollarStatus as
        ' 1 for both fields, 2 for PABAR1 only and 3 for PABAR2 only. Any other value, such as
        ' Kein Feld, leaves both fields as they were.
        PutItemID(ASKText, "T0", "In welche Felder soll die gewählte Ersetzungspositionsart übertragen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Beide")
        PutItemID(ASKText, "B1", "1.Feld")
        PutItemID(ASKText, "B2", "2.Feld")
        PutItemID(ASKText, "B3", "Kein Feld")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

        If DollarStatus = 1 Then
            Try
                ' The number is the text before the "·", trimmed, with leading zeros removed. For
                ' example, "010 · Option" gives "10". Number 000 or the empty entry gives "". If
                ' an error occurs, the targeted fields are blanked.
                Dim word As String() = DD_PA.Text.Split(CChar("·"))
                PABAR1.Value = iBSStr(word(0)).Trim.TrimStart(CChar("0"))
                PABAR2.Value = iBSStr(word(0)).Trim.TrimStart(CChar("0"))
            Catch ex As Exception
                PABAR1.Value = ""
                PABAR2.Value = ""
            End Try
        ElseIf DollarStatus = 2 Then
            Try
                ' Same number extraction as above, applied only to the first BAR field.
                Dim word As String() = DD_PA.Text.Split(CChar("·"))
                PABAR1.Value = iBSStr(word(0)).Trim.TrimStart(CChar("0"))
            Catch ex As Exception
                PABAR1.Value = ""
            End Try
        ElseIf DollarStatus = 3 Then
            Try
                ' Same number extraction as above, applied only to the second BAR field.
                Dim word As String() = DD_PA.Text.Split(CChar("·"))
                PABAR2.Value = iBSStr(word(0)).Trim.TrimStart(CChar("0"))
            Catch ex As Exception
                PABAR2.Value = ""
            End Try
        End If

    End Sub

    'CAJOT Localisierung Baketten
    Private Sub tsb_Cajot_Click(sender As Object, e As EventArgs) Handles tsb_Calvavel.Click

        ' GB_ITM is hidden so it does not stay visible next to the Calvavel panel.
        If GB_ITM.Visible = True Then GB_ITM.Visible = False

        ' A docked control ignores Location, so docking is switched off before the slide
        ' animation. Hiding moves the panel from y=0 to y=300 in steps of 10, which is 31
        ' repaints. It is then docked at the bottom, hidden, and the grid takes the freed space.
        If GB_Calvavel.Visible = True Then
            GB_Calvavel.Dock = DockStyle.None

            For i As Integer = 0 To 300 Step 10
                GB_Calvavel.Location = New Point(0, i)
                Me.Refresh()
            Next
            GB_Calvavel.Dock = DockStyle.Bottom

            GB_Calvavel.Visible = False
            EXANZ.Visible = True
            EXANZ.Dock = DockStyle.Fill
            tsb_Calvavel.Checked = False
        Else
            ' Showing undocks the panel, hides GB_NEU and slides the panel up from its current Y
            ' toward 0 in steps of 10. With a start of 305 the last position is 5, and docking to
            ' Top then snaps it to the edge. A start below 0 skips the animation.
            GB_Calvavel.Dock = DockStyle.None
            GB_Calvavel.Visible = True
            GB_NEU.Visible = False
            Dim YY As Integer = GB_Calvavel.Location.Y
            For i As Integer = YY To 0 Step -10
                GB_Calvavel.Location = New Point(0, i)
                Me.Refresh()
            Next
            GB_Calvavel.Dock = DockStyle.Top
            tsb_Calvavel.Checked = True
            Calvavel_PR_EIN.Focus()
            ' Each time the panel opens, the three fields are reset to "Data", overwriting what
            ' was entered before.
            Calvavel_PR_WS.Value = "Data"
            Calvavel_OZ_WS.Value = "Data"
            Calvavel_AD_WS.Value = "Data"
            ' The progress bar is hidden while the panel is shown. L_PB_ANZ shows it again when it
            ' next starts a run.
            UPB.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The dialog opens on the current path. If the user cancels, the field keeps its old value;
    ''' only OK writes the chosen file back. The filter allows any file type.
    ''' </summary>
    Private Sub B_Cajot_PR_EIN_Click(sender As Object, e As EventArgs) Handles B_Calvavel_PR_EIN.Click
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = Calvavel_PR_EIN.Value
        If OFD.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        Calvavel_PR_EIN.Value = OFD.FileName

    End Sub

    ''' <summary>
    ''' Same pick-and-keep-on-cancel pattern as the PR_EIN button, for the OZ_EIN field.
    ''' </summary>
    Private Sub B_Cajot_OZ_EIN_Click(sender As Object, e As EventArgs) Handles B_Calvavel_OZ_EIN.Click
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = Calvavel_OZ_EIN.Value
        If OFD.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        Calvavel_OZ_EIN.Value = OFD.FileName
    End Sub

End Class
