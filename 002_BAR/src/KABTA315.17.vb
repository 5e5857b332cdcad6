' Event handlers and helpers for a form that records measurements in the MEEIN grid and manages
' the running address in START_ADR. Closing is routed through FormClosing, which warns about
' unsaved MEEIN rows before L_ENDE releases the form and both ODBC connections. Messages use one
' pattern: ASKText is filled with PutItemID keys T0–T5 for text lines, B0–B5 for buttons and BI,
' then DollarStatus is reset to 0 and read back after ASK(). L_ADR_PLUS and L_ADR_HOCH both
' produce addresses of the form four digits, one letter, one digit, e.g. "0012B3". The layout
' handlers move MEEIN and SPLITTER_HOO between the panels of SPLITTER_VER, and tsb_UM's checked
' state records which arrangement is active.
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KABBL310 as a modal dialog, then reloads the sheet list with L_HOLE_BL and selects the
    ''' first BLANZ row whose BNR matches BLATT.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The value of BLATT from before the dialog is kept here and written back at the end,
        ' whatever the dialog or the reload leaves in BLATT.
        Dim BLA As String = CStr(BLATT.Value)
        Dim FormNews As KABBL310 = New KABBL310
        FormNews.ShowInTaskbar = False
        Try
            ' The owner form is disabled while the dialog is open, and the Finally block enables
            ' it again on both the normal path and the error path.
            Me.Enabled = False
            FormNews.ShowDialog()
            FormNews.Dispose()
        Catch ex As Exception
            Dim STrace As New System.Diagnostics.StackTrace()
            Dim FORMER As New GL.Fehlermeldung(STrace, ex, False, "")
            ' An error in the dialog skips the reload and reselection, but Finally still runs
            ' first, so the form does not stay disabled.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_BL()
        Dim R7 As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Every row is deactivated and deselected first, so that at most one row is selected once
        ' the loop below has run.
        For Each R7 In BLANZ.Rows
            R7.Activated = False
            R7.Selected = False
        Next
        Dim R8 As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each R8 In BLANZ.Rows
            If GL.GLModule.iBSStr(R8.Cells("BNR").Value) = BLATT.Value Then
                R8.Activated = True
                R8.Selected = True
                Exit For
            End If
        Next
        BLATT.Value = BLA
        BLATT.Focus()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        Me.Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel is set to True up front, so every early exit keeps the form open; it is cleared only
    ''' after the unsaved-row check has passed.
    ''' </summary>
    Private Sub KABTA315_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Dim ML = 0
        For M = 0 To MEEIN.Rows.Count - 1
            ' Counts MEEIN rows with a non-empty EIN cell; for example, three filled rows put '3'
            ' into the question text.
            If MEEIN.Rows(M).Cells("EIN").Value <> "" Then ML = ML + 1
        Next M
        If ML > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Wollen Sie die Erfassung beenden ohne die '" & CStr(ML) & "' Ansätze zu speichern?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before ASK so that a value left over from an earlier dialog
            ' cannot be read as this answer.
            DollarStatus = 0
            ASK()
            ' A result of 1 aborts the close and puts focus back in the grid, where the unsaved
            ' rows are.
            If DollarStatus = 1 Then
                MEEIN.Focus()
                Exit Sub
            End If
        End If
        e.Cancel = False
        L_ENDE()
    End Sub

    Private Sub L_ENDE()

        ' The F7 button shows F7Farbe for 100 ms; Refresh paints the colour before the thread
        ' sleeps, and F7_FARBE_H is restored afterwards.
        F7.BackColor = F7Farbe : Me.Refresh() : Threading.Thread.Sleep(100) : F7.BackColor = F7_FARBE_H
        ' L_SETZE_VG is called before Dispose, while the form's controls still exist.
        L_SETZE_VG()
        Me.Dispose()
        ' Both connections are closed here; tsm_INFO_Click and L_ADR_HOCH run their queries on
        ' cnnPGMKAIBS.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    ''' <summary>
    ''' The toolbar button only forwards to the menu item, so the reset logic is kept in one place.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Does nothing while StartMerker is True.
        If StartMerker = True Then Exit Sub

        ' If the swapped layout is active, tsb_UM is clicked first so that its handler undoes the
        ' swap before the default sizes are applied.
        If tsb_UM.Checked = True Then tsb_UM.PerformClick()

        x_pos = 0
        y_pos = 0

        Me.Width = 1280
        Me.Height = 1024
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        ' A control added to another parent's Controls collection is removed from its old parent,
        ' so these two lines move the grid to the left panel and the right-hand splitter to the
        ' right panel.
        SPLITTER_VER.Panel1.Controls.Add(MEEIN)
        SPLITTER_VER.Panel2.Controls.Add(SPLITTER_HOO)

        ' A SplitterDistance that does not fit the current panel sizes throws. The first value
        ' that fails skips the ones after it, and the exception is ignored.
        Try
            SPLITTER_HOR.SplitterDistance = 30
            SPLITTER_HOO.SplitterDistance = 600
            SPLITTER_HO1.SplitterDistance = 300
            SPLITTER_VER.SplitterDistance = 1400
        Catch ex As Exception
        End Try
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' A checked tsb_UM puts MEEIN on the right with a 300-pixel left panel; unchecked restores
    ''' MEEIN on the left at 1400.
    ''' </summary>
    Private Sub tsb_UM_Click(sender As Object, e As EventArgs) Handles tsb_UM.Click
        KASOUT.SOUND("Button_Click_Off", 0)
        System.Threading.Thread.Sleep(100)
        If tsb_UM.Checked = True Then
            SPLITTER_VER.Panel2.Controls.Add(MEEIN)
            SPLITTER_VER.Panel1.Controls.Add(SPLITTER_HOO)
            SPLITTER_VER.SplitterDistance = 300
        Else
            SPLITTER_VER.Panel1.Controls.Add(MEEIN)
            SPLITTER_VER.Panel2.Controls.Add(SPLITTER_HOO)
            SPLITTER_VER.SplitterDistance = 1400
        End If
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Reopens the options menu so that the user can change further options without opening it
        ' again.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the GLOBAL/ALLE row of KAVOR, takes the INFO entry out of its DRVOR item string,
    ''' appends a fixed subfolder into PROGRAMM_INFO, and then shows ANZINFO without blocking.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim KOMMANDO As New Odbc.OdbcCommand
        KOMMANDO.Parameters.Clear()
        Dim ML As String
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = ("SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?")
            KOMMANDO.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = ("GLOBAL")
            KOMMANDO.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = ("ALLE")
            KOMMANDO.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KOMMANDO
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ML = ""
            ' With no settings row, the user gets a message and the method returns before the info
            ' form is created.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                ML = dtKAVOR.Rows(0).Item("DRVOR") ' Laufwerk & Vorgabeordner
            End If
            ' A query error is caught by the empty Catch, so this line is skipped, and ANZINFO
            ' still opens with whatever PROGRAMM_INFO held before.
            PROGRAMM_INFO = iBSStr(GetItemID(ML, "INFO")).Trim & "\Tabellarische Aufmaßerfassung"

        Catch ex As Exception

        Finally
            If KOMMANDO IsNot Nothing Then KOMMANDO.Dispose()
        End Try

        Dim FormANZINFO As ANZINFO = New ANZINFO
        ' As an owned form, ANZINFO is minimized and closed along with this form and stays in
        ' front of it.
        Me.AddOwnedForm(FormANZINFO)
        FormANZINFO.ShowInTaskbar = True
        FormANZINFO.Text = Me.Text
        Try
            FormANZINFO.Show()
            FormANZINFO.Activate()
        Catch ex As Exception
            Dim STrace As New System.Diagnostics.StackTrace()
            Dim FORMER As New GL.Fehlermeldung(STrace, ex, False, "")
        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' The same StartMerker guard as in tsm_NORM_Click keeps the handler from running while the
        ' flag is set.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Advances START_ADR by SCHRITT (1–5) in its last digit while the result stays at or below 9;
    ''' otherwise it moves to the next letter with digit 0. Example: "0012B3" with step 2 gives
    ''' "0012B5", and "0012B8" with step 2 gives "0012C0".
    ''' </summary>
    Public Sub L_ADR_PLUS()
        DollarStatus = 0
        Dim ZAENZ As Integer = 0
        Dim ZALET As String = ""
        Dim ZADET As Integer = 0
        Dim ZAHEL As String = CStr(START_ADR.Value)
        ' START_ADR needs at least six characters; a shorter value makes Substring throw.
        ZAENZ = iBSInt(ZAHEL.Substring(0, 4))
        ZALET = iBSStr(ZAHEL.Substring(4, 1)).Trim
        ZADET = iBSInt(ZAHEL.Substring(5, 1))
        ' A SCHRITT outside 1–5, or a step that would push the digit past 9, falls through to
        ' ZANSTA and advances the letter.
        If iBSInt(SCHRITT.Value) > 0 And iBSInt(SCHRITT.Value) < 6 Then
            If iBSInt(SCHRITT.Value) = 1 Then
                If ZADET < 9 Then
                    ZADET = ZADET + 1
                    START_ADR.Value = ZAHEL.Substring(0, 5) & CStr(ZADET)
                    Exit Sub
                End If
            Else
                If iBSInt(SCHRITT.Value) = 2 Then
                    If ZADET < 8 Then
                        ZADET = ZADET + 2
                        START_ADR.Value = ZAHEL.Substring(0, 5) & CStr(ZADET)
                        Exit Sub
                    End If
                Else
                    If iBSInt(SCHRITT.Value) = 3 Then
                        If ZADET < 7 Then
                            ZADET = ZADET + 3
                            START_ADR.Value = ZAHEL.Substring(0, 5) & CStr(ZADET)
                            Exit Sub
                        End If
                    Else
                        If iBSInt(SCHRITT.Value) = 4 Then
                            If ZADET < 6 Then
                                ZADET = ZADET + 4
                                START_ADR.Value = ZAHEL.Substring(0, 5) & CStr(ZADET)
                                Exit Sub
                            End If
                        Else
                            If iBSInt(SCHRITT.Value) = 5 Then
                                If ZADET < 5 Then
                                    ZADET = ZADET + 5
                                    START_ADR.Value = ZAHEL.Substring(0, 5) & CStr(ZADET)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
ZANSTA:
        ' After Z the four-digit number increases and the letter restarts at A; for example,
        ' "0012Z7" becomes "0013A0", provided A is in AdressBereich.
        If ZALET = "Z" Then
            ZAENZ = ZAENZ + 1
            ZALET = "A"
        Else
            If ZALET = "A" Then ZALET = "B" : GoTo ZAANGA
            If ZALET = "B" Then ZALET = "C" : GoTo ZAANGA
            If ZALET = "C" Then ZALET = "D" : GoTo ZAANGA
            If ZALET = "D" Then ZALET = "E" : GoTo ZAANGA
            If ZALET = "E" Then ZALET = "F" : GoTo ZAANGA
            If ZALET = "F" Then ZALET = "G" : GoTo ZAANGA
            If ZALET = "G" Then ZALET = "H" : GoTo ZAANGA
            If ZALET = "H" Then ZALET = "I" : GoTo ZAANGA
            If ZALET = "I" Then ZALET = "J" : GoTo ZAANGA
            If ZALET = "I" Then ZALET = "J" : GoTo ZAANGA
            If ZALET = "J" Then ZALET = "K" : GoTo ZAANGA
            If ZALET = "K" Then ZALET = "L" : GoTo ZAANGA
            If ZALET = "L" Then ZALET = "M" : GoTo ZAANGA
            If ZALET = "M" Then ZALET = "N" : GoTo ZAANGA
            If ZALET = "N" Then ZALET = "O" : GoTo ZAANGA
            If ZALET = "O" Then ZALET = "P" : GoTo ZAANGA
            If ZALET = "P" Then ZALET = "Q" : GoTo ZAANGA
            If ZALET = "Q" Then ZALET = "R" : GoTo ZAANGA
            If ZALET = "R" Then ZALET = "S" : GoTo ZAANGA
            If ZALET = "S" Then ZALET = "T" : GoTo ZAANGA
            If ZALET = "T" Then ZALET = "U" : GoTo ZAANGA
            If ZALET = "U" Then ZALET = "V" : GoTo ZAANGA
            If ZALET = "V" Then ZALET = "W" : GoTo ZAANGA
            If ZALET = "W" Then ZALET = "X" : GoTo ZAANGA
            If ZALET = "X" Then ZALET = "Y" : GoTo ZAANGA
            If ZALET = "Y" Then ZALET = "Z" : GoTo ZAANGA
            ' A letter outside A–Z matches none of the branches, so the user gets a message and
            ' START_ADR is left unchanged.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine gültige Adresse '" & START_ADR.Value & "' gefunden!")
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
            Exit Sub
        End If

ZAANGA:
        ' A letter that is not in AdressBereich sends control back to ZANSTA to advance again, so
        ' those letters are skipped.
        If AdressBereich.IndexOf(ZALET) < 0 Then GoTo ZANSTA
        Dim ZAAZLE As String = CStr(ZAENZ)
        ' Pads the number to four digits, so 13 becomes "0013"; values with more than four digits
        ' stay as they are.
        If ZAAZLE.Length = 4 Then
        ElseIf ZAAZLE.Length = 3 Then
            ZAAZLE = "0" & ZAAZLE
        ElseIf ZAAZLE.Length = 2 Then
            ZAAZLE = "00" & ZAAZLE
        ElseIf ZAAZLE.Length = 1 Then
            ZAAZLE = "000" & ZAAZLE
        End If

        START_ADR.Value = ZAAZLE & ZALET & "0"

    End Sub

    ''' <summary>
    ''' Finds the highest ADRESSE for PR_FIRMA and PROJEKT_NR and proposes the next number with
    ''' letter A and digit 0, e.g. "0041C3" becomes "0042A0". A project with no rows starts at
    ''' "0001A0".
    ''' </summary>
    Public Sub L_ADR_HOCH()

        Dim KOMMANDO As New Odbc.OdbcCommand
        KOMMANDO.Parameters.Clear()
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            ' The descending string sort matches numeric order because the number part is
            ' zero-padded to four digits.
            KOMMANDO.CommandText = ("SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC")
            KOMMANDO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            KOMMANDO.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            KOMMANDO.CommandType = CommandType.Text
            daKABMED.SelectCommand = KOMMANDO
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count = 0 Then START_ADR.Value = "0001A0" : Exit Sub

        Catch ex As Exception
            Dim STrace As New System.Diagnostics.StackTrace()
            Dim FORMER As New GL.Fehlermeldung(STrace, ex, False, "")
            Exit Sub
        Finally
            If KOMMANDO IsNot Nothing Then KOMMANDO.Dispose()
        End Try

        START_ADR.Value = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
        Try
            Dim ADR_NEU As Integer = iBSInt(START_ADR.Text.Substring(0, 4)) + 1
            START_ADR.Value = ADR_NEU.ToString("0000") & "A0"
        Catch ex As Exception
            ' If the number cannot be parsed, START_ADR keeps the highest existing address instead
            ' of a new one.
            START_ADR.Value = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
        End Try

    End Sub

    ''' <summary>
    ''' Dragging the splitter across 600 pixels switches the layout. For example, with tsb_UM
    ''' unchecked, a drag to 500 clicks tsb_UM, and the layout swaps and jumps to 300.
    ''' </summary>
    Private Sub SPLITTER_VER_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_VER.SplitterMoved
        If StartMerker = True Then Exit Sub
        If tsb_UM.Checked = True Then
            If SPLITTER_VER.SplitterDistance > 600 Then tsb_UM.PerformClick()
        Else
            If SPLITTER_VER.SplitterDistance < 600 Then tsb_UM.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Expands or collapses every OZANZ row and briefly flashes the back icon before showing up
    ''' (expanded) or down (collapsed); the Refresh calls make the flash visible during the sleeps.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            OZANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub

    Private Sub tsm_ADD_Click(sender As Object, e As EventArgs) Handles tsm_ADD.Click
        B_ADD.PerformClick()
    End Sub

    ''' <summary>
    ''' Adds as many blank rows to dtMED as VORGABE holds, with every listed column set to "". This
    ''' only happens when dtMED already has rows; a VORGABE of 0 or less adds nothing.
    ''' </summary>
    Private Sub B_ADD_Click(sender As Object, e As EventArgs) Handles B_ADD.Click
        If dtMED.Rows.Count = 0 Then
            PutItemID(ASKText, "T0", "Es sind noch keine Vorgabesätze vorhanden!")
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
            Exit Sub
        Else
            Dim AZAHL = iBSInt(VORGABE.Value)
            For I = 1 To AZAHL
                Try
                    drMED = dtMED.NewRow
                    drMED.Item("ST5") = ""
                    drMED.Item("ST4") = ""
                    drMED.Item("ST3") = ""
                    drMED.Item("ST2") = ""
                    drMED.Item("ST1") = ""
                    drMED.Item("POS") = ""
                    drMED.Item("IND") = ""
                    drMED.Item("KZ_") = ""
                    drMED.Item("EIN") = ""
                    drMED.Item("HIL") = ""
                    drMED.Item("ERG") = ""
                    drMED.Item("EP_") = ""
                    drMED.Item("GP_") = ""
                    dtMED.Rows.Add(drMED)
                Catch ex As Exception
                    Dim STrace As New System.Diagnostics.StackTrace()
                    Dim FORMER As New GL.Fehlermeldung(STrace, ex, False, "")
                End Try
            Next
            ' The grid is bound to dtMED again after the rows are added.
            MEEIN.DataSource = dtMED
        End If

    End Sub

    ''' <summary>
    ''' Sums GP_ over all MEEIN rows through iBSDec and shows two decimals with group separators and
    ''' a euro sign; under a German culture, 1244.5 appears as "1.244,50 €".
    ''' </summary>
    Private Sub L_BLASUM()
        Dim SUM As Decimal = 0.0
        For I = 0 To MEEIN.Rows.Count - 1
            SUM = SUM + iBSDec(MEEIN.Rows(I).Cells("GP_").Value)
        Next I
        BLATT_SUM.Value = SUM.ToString("###,###,##0.00") & " €"

    End Sub

    Private Sub TSDD_KOM_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TSDD_KOM.DropDownItemClicked

        ' Expects MEEIN to have an active row; the clicked item's text becomes its EIN value and
        ' KZ_ is marked with "*".
        MEEIN.ActiveRow.Cells("KZ_").Value = "*"
        MEEIN.ActiveRow.Cells("EIN").Value = e.ClickedItem.Text
        MEEIN.Focus()

    End Sub
    ''' <summary>
    ''' On hover the button gets the FTAbs colour and a bold font and takes focus; F3_MouseLeave
    ''' restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi : F3.Font = FTAf0
    End Sub

    ''' <summary>
    ''' F7 gets the same hover styling and focus as F3.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
End Class
