' Runs the reference-project buttons, the toolbar and menu items, and the quick-search box of a
' form that lists projects in the grid PRANZ. Each reference button looks for the grid row whose
' trimmed NUMMER equals its partner button's caption, colours it and scrolls it into view. Every
' message follows one pattern: ASKText is emptied, keys T0–T5, B0–B5 and BI are set with
' PutItemID, DollarStatus is set to 0 and ASK is called. Settings are read from and written to
' table KAVOR through the shared daKAVOR and dtKAVOR, with keyed values packed into its DRVOR
' column. Handlers that begin with a StartMerker check do nothing while that flag is True.
Imports CYLARIA.ENTW.iBS
Imports GL

Imports CYLARIA.ENTW.Aloaha_ZUGFeRD
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports System.Data.Odbc
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Referenzprojekte"

    ''' <summary>
    ''' Jumps to the project whose number is the caption of B_REF7; the caption 'Referenzprojekt' on
    ''' its own leads to the 'no project assigned' message and no search.
    ''' </summary>
    Private Sub B_ANZ7_Click(sender As Object, e As EventArgs) Handles B_ANZ7.Click

        Dim Obj As UltraGridRow
        Dim Gefunden As Boolean

        If B_REF7.Text = "Referenzprojekt" Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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

        Else

            ' Reset first, so only a match found by the loop below suppresses the 'not present'
            ' message.
            Gefunden = False

            ' An exception while scanning is swallowed; because Gefunden is set only after a row
            ' has been coloured, a failure before any match ends in the 'not present' message.
            Try
                For Each Obj In PRANZ.Rows
                    ' Only the cell value is trimmed, not the caption, so a cell 'P-100  ' matches
                    ' caption 'P-100', but a caption with its own surrounding spaces matches no
                    ' row.
                    If iBSStr(Obj.Cells("NUMMER").Value).Trim = B_REF7.Text Then
                        ' Only the background colour changes; the row is neither activated nor
                        ' selected, and nothing here restores the colour of rows highlighted by
                        ' earlier jumps.
                        Obj.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(Obj)
                        Gefunden = True
                        ' Stops at the first hit, so with duplicate numbers only the first row in
                        ' PRANZ.Rows order is highlighted.
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            If Gefunden = False Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF7.Text & "' ist nicht (mehr) vorhanden!")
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

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same lookup as B_ANZ7_Click, driven by the caption of B_REF8.
    ''' </summary>
    Private Sub B_ANZ8_Click(sender As Object, e As EventArgs) Handles B_ANZ8.Click

        Dim Obj As UltraGridRow
        Dim Gefunden As Boolean

        If B_REF8.Text = "Referenzprojekt" Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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

        Else

            Gefunden = False

            Try
                For Each Obj In PRANZ.Rows
                    If iBSStr(Obj.Cells("NUMMER").Value).Trim = B_REF8.Text Then
                        Obj.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(Obj)
                        Gefunden = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            If Gefunden = False Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF8.Text & "' ist nicht (mehr) vorhanden!")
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

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same lookup as B_ANZ7_Click, driven by the caption of B_REF9.
    ''' </summary>
    Private Sub B_ANZ9_Click(sender As Object, e As EventArgs) Handles B_ANZ9.Click

        Dim Obj As UltraGridRow
        Dim Gefunden As Boolean

        If B_REF9.Text = "Referenzprojekt" Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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

        Else


            Gefunden = False

            Try
                For Each Obj In PRANZ.Rows
                    If iBSStr(Obj.Cells("NUMMER").Value).Trim = B_REF9.Text Then
                        Obj.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(Obj)
                        Gefunden = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            If Gefunden = False Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF9.Text & "' ist nicht (mehr) vorhanden!")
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

            End If

        End If

    End Sub

#End Region

#Region "ToolStripMenu"

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts the form back into a normal window of 1100 by 630 at desktop position 0,0, then calls
    ''' L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then Exit Sub

        x_pos = 0
        y_pos = 0

        Me.Width = 1100
        Me.Height = 630

        ' WindowState is set to Normal before SetDesktopBounds so the new bounds apply to the
        ' visible window rather than only to the restore size of a maximized or minimized form.
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_PR_LIST()
    End Sub

    ''' <summary>
    ''' Copies the menu tick onto the tooltip component, then reopens Optionen, because a click on a
    ''' drop-down item closes the menu; this lets several options be changed in a row.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens Optionen and the export-type submenu, so the user keeps the menu open after
    ''' picking a format.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens an ANZINFO window for this form after setting PROGRAMM_INFO from the INFO key of DRVOR
    ''' in the KAVOR row with PROGRAMM 'GLOBAL' and BENUTZER 'ALLE'.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim cmd As New OdbcCommand
        Dim NEU_FORM As ANZINFO

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            ' dtKAVOR is shared with other handlers, so it is cleared before Fill to drop rows
            ' from an earlier query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim GlobalVorbelegung As String = ""

            ' Gibt es kein Verzeichnis?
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

            End If

            ' Only the first matching row is read if more than one exists.
            GlobalVorbelegung = dtKAVOR.Rows(0).Item("DRVOR")

            ' Splitting on '[' keeps the text before the first bracket, e.g. the title
            ' 'Projektsuche [Mandant 1]' gives 'Projektsuche'; a title without a bracket is used
            ' whole.
            Dim NameGross As String() = Me.Text.Split("[")
            ' With INFO 'C:\Info' and the title above, PROGRAMM_INFO becomes
            ' 'C:\Info\Projektsuche'.
            PROGRAMM_INFO = iBSStr(GetItemID(GlobalVorbelegung, "INFO")).Trim & "\" & iBSStr(NameGross(0)).Trim

        Catch ex As Exception
            ' The Fehlermeldung object is created only for what its constructor does; no reference
            ' to it is kept.
            Dim st As New StackTrace()
            Dim ErrFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' If reading the settings failed above, the error is shown and the window is not opened.
        NEU_FORM = New ANZINFO
        ' As an owned form it stays above this form and is closed along with it, while
        ' ShowInTaskbar still gives it a taskbar entry of its own.
        Me.AddOwnedForm(NEU_FORM)

        NEU_FORM.ShowInTaskbar = True

        NEU_FORM.Text = Me.Text

        Try
            ' Zeige (neue) Form!
            NEU_FORM.Show()
            NEU_FORM.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrFehler As New Fehlermeldung(st, ex, False, "")
        Finally

        End Try

    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter

        Me.iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter', 'Pfeil ab' oder 'Strg+N' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        ' Repaints at once so the hint appears in the status bar before the user starts typing.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Filters dvKABPRO through SUCHEN on every change of the search box. A leading '#' is removed
    ''' and sets Absolute_Suche to True, the 'begins with' search named in the status hint; any
    ''' other input searches with Absolute_Suche False.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        ' Trimmed first, so input of only spaces counts as empty; empty input exits before SUCHEN,
        ' so the last filter stays applied.
        Dim eingabe As String = iBSStr(SUEIN.Value).Trim
        Dim Absolute_Suche As Boolean = True

        ' Denn nur wenn wir was eintragen will, filtern wir.
        If eingabe = "" Then Exit Sub

        ' E.g. '#BV12' searches 'BV12' with Absolute_Suche True, 'BV12' searches with False, and a
        ' lone '#' exits like empty input.
        If eingabe.Substring(0, 1) = "#" Then
            Dim len As Integer = eingabe.Length
            If len = 1 Then Exit Sub
            Absolute_Suche = True
            eingabe = eingabe.Substring(1, len - 1)
        Else
            Absolute_Suche = False
        End If

        SUCHEN(dvKABPRO, eingabe, Absolute_Suche)

    End Sub

    ''' <summary>
    ''' Up, Down, Enter, Tab and Escape leave the search box: focus moves to PRANZ and the box is
    ''' hidden, so tsm_F must show it again. The other listed keys are matched only to do nothing,
    ''' the same as keys not listed.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case Keys.Up
                PRANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Down
                PRANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                PRANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Tab
                PRANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Escape
                PRANZ.Focus()
                SUEIN.Visible = False
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space

        End Select

    End Sub

    ''' <summary>
    ''' Stores the trimmed NUMMER of the active row in PROZUF_NR and then calls L_ENDE. Without an
    ''' active row, reading its cell throws, and the catch shows 'no project marked' and returns
    ''' before L_ENDE.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click

        Try
            PROZUF_NR = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
        Catch ex As Exception

            ASKText = ""

            PutItemID(ASKText, "T0", "Es ist kein Projekt markiert!")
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

        End Try

        L_ENDE()

    End Sub

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' MENU: OPTIONEN, Exportformat, EXCEL,...
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The column items only reopen the Spalten drop-down; their tick state is not acted on in
    ''' these handlers.
    ''' </summary>
    Private Sub tsm_STATUS_Click(sender As Object, e As EventArgs) Handles tsm_STATUS.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_KUBEZ1_Click(sender As Object, e As EventArgs) Handles tsm_KUBEZ1.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_KUBEZ2_Click(sender As Object, e As EventArgs) Handles tsm_KUBEZ2.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_KUBEZ3_Click(sender As Object, e As EventArgs) Handles tsm_KUBEZ3.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_BAUHERR_Click(sender As Object, e As EventArgs) Handles tsm_BAUHERR.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_KALKULATOR_Click(sender As Object, e As EventArgs) Handles tsm_KALKULATOR.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_SUBMISSION_Click(sender As Object, e As EventArgs) Handles tsm_SUBMISSION.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_KALKULIERT_Click(sender As Object, e As EventArgs) Handles tsm_KALKULIERT.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_BAULEITER_Click(sender As Object, e As EventArgs) Handles tsm_BAULEITER.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    Private Sub tsm_PLANER_Click(sender As Object, e As EventArgs) Handles tsm_PLANER.Click
        tsm_SPALTEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Shows and focuses the search box that SUEIN_KeyDown hides again.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub

    ''' <summary>
    ''' Saves the tick of tsm_GRUPPE as GRUPPE_PRSUCH, 'T' or 'F', in DRVOR of the KAVOR row for
    ''' PROGRAMM 'KABPR111' and the current user, then rebuilds the list. It needs pr_gruppe to be
    ''' set; without it a hint is shown and nothing is saved.
    ''' </summary>
    Private Sub tsm_GRUPPE_Click(sender As Object, e As EventArgs) Handles tsm_GRUPPE.Click

        If pr_gruppe = "" Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Sie haben keine Gruppe in Ihren Benutzereinstellungen hinterlegt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "-->Programm-->Benutzereinstellungen: Hier können Sie die Gruppe hinterlegen.")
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

            ' Unticked so the menu does not show a choice that was never saved.
            tsm_GRUPPE.Checked = False

            Exit Sub

        End If

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The row for this program and user must already exist: if none exists, Rows(0)
            ' throws, the error is shown, nothing is saved, and the tick is reset.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPR111"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives INSERT, UPDATE and DELETE statements from the SELECT
            ' above so that Update can write the changed row back; building the UPDATE needs key
            ' columns in the selected table.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim GlobalVorbelegung As String = ""
            GlobalVorbelegung = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                If tsm_GRUPPE.Checked = True Then
                    ' Only the GRUPPE_PRSUCH key is written into the packed DRVOR string read
                    ' above; the row is changed only when the whole string is stored back below.
                    PutItemID(GlobalVorbelegung, "GRUPPE_PRSUCH", "T")
                Else
                    PutItemID(GlobalVorbelegung, "GRUPPE_PRSUCH", "F")
                End If
                .Item("DRVOR") = GlobalVorbelegung

                ' PROGRAMM and BENUTZER are set to the same values the row was selected by.
                .Item("PROGRAMM") = "KABPR111"
                .Item("BENUTZER") = AppVar.BENUTZER

            End With

            ' Writes back only the one modified row; a failure here is shown and the menu tick is
            ' reset to the stored setting.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrFehler As New Fehlermeldung(st, ex, False, "")
            tsm_GRUPPE.Checked = Not tsm_GRUPPE.Checked
            Exit Sub
        Finally

            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If

        End Try

        ' Runs only when the save succeeded, so the list follows the ticked state for this
        ' session.
        L_PR_LIST()

    End Sub

    ''' <summary>
    ''' Calls L_SCHRIST on every change of the tick, including changes made from code, except while
    ''' StartMerker is True, and then reopens Optionen so the menu stays open.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then Exit Sub

        L_SCHRIST()

        tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

End Class
