' Event handlers for a position-search form with a grid called OZANZ. Most menu and toolbar clicks
' either reopen an options dropdown so it stays visible, or reload the grid through L_OZ_LIST.
' Every message box is built the same way: the shared ASKText is cleared, text keys T0–T5, button
' keys B0–B5 and the icon key BI are written with PutItemID, DollarStatus is set to 0, and then
' ASK() is called. Rows are marked through their MARK cell, either in bulk or from the cells the
' user has selected. Child dialogs disable this form while they are open and reload the list after
' they close. Closing the form disposes it and closes its two ODBC connections.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOE_OZ()
    End Sub

    Private Sub POSUCH_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' F7 is shown in F7Farbe and the form is repainted so the colour appears. After a 100 ms
        ' pause, F7 goes back to F7_FARBE_H.
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        ' The form is disposed first, and the connections cnnPGMDBIBS and cnnPGMKAIBS are closed
        ' after it. Nothing may query through them once the form has closed.
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Ignored while StartMerker is True, so the layout is not reset while that flag is set.
        If StartMerker = True Then Exit Sub
        ' Fixed layout: top-left corner at 0,0, size 1100 by 600, splitter at 850. WindowState is
        ' set to Normal before SetDesktopBounds so the bounds apply to the normal window.
        x_pos = 0 : y_pos = 0
        Me.Width = 1100 : Me.Height = 600
        SPLITTER_VER.SplitterDistance = 850
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        ' The row height of 25 is stored in ozanz_zh but applied here only to the active row, and
        ' only if there is one.
        ozanz_zh = 25
        If Not OZANZ.ActiveRow Is Nothing Then OZANZ.ActiveRow.Height = ozanz_zh
        L_SETZE_VG()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        ' The tooltip follows the check state. The Options dropdown is reopened so the menu stays
        ' open after the click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_LT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LT.Click
        L_OZ_LIST()
    End Sub

    Private Sub tsm_MARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MARK.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_KASU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASU.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_KA225B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KA225B.Click
        ' The menu is shown for half a second and then closed, so the changed option is visible
        ' before the list is reloaded with it.
        tsm_OPTIONEN.ShowDropDown()
        System.Threading.Thread.Sleep(500)
        tsm_OPTIONEN.HideDropDown()

        L_OZ_LIST()
    End Sub

    Private Sub tsm_KA225B_FM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KA225B_FM.Click
        tsm_OPTIONEN.ShowDropDown()
        System.Threading.Thread.Sleep(500)
        ' The KA225B submenu is closed as well as the Options menu before reloading.
        tsm_KA225B.HideDropDown()
        tsm_OPTIONEN.HideDropDown()

        L_OZ_LIST()
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' Reads the global settings row. ODBC binds the "?" placeholders by position, so the
            ' two parameters must be added in this order: PROGRAMM, then BENUTZER.
            cmd.CommandText = "SELECT * FROM KAVOR" & " WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = System.Data.CommandType.Text

            daKAVOR.SelectCommand = cmd

            ' The table is cleared before Fill so rows from an earlier call cannot remain. Only
            ' Rows(0) is used afterwards.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim INFODRVOR As String = ""
            ' With no settings row, a single-OK message is shown with BI "F", and the method ends
            ' without opening the info window.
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
                ' A DBNull in DRVOR would fail this conversion and end in the Catch, which reports
                ' the error.
                INFODRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                ' The program name is the form title before the first "[". Example: INFO item
                ' "X:\INFO" and title "POSUCH [2]" give PROGRAMM_INFO "X:\INFO\POSUCH".
                Dim PROG() As String = Me.Text.Split("["c)
                PROGRAMM_INFO = iBSStr(GetItemID(INFODRVOR, "INFO")).Trim & "\" & iBSStr(PROG(0)).Trim
            End If
        Catch ex As Exception
            ' Fehler wird gemeldet, das Hilfefenster wird dann nicht geöffnet.
            Dim MyStack As New StackTrace
            Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every path, including the Exit Sub calls in the Try and Catch, so the
            ' command is always disposed.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' The info window is owned by this form but shown modelessly, so both stay usable. It
        ' takes this form's title.
        Dim formToShow As New ANZINFO
        Me.AddOwnedForm(formToShow)
        formToShow.ShowInTaskbar = True
        formToShow.Text = Me.Text
        Try
            formToShow.Show()
            formToShow.Activate()
        Catch ex As Exception
            Dim MyStack As New StackTrace
            Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' The export submenus are reopened, and the F8 caption is updated from the new check
        ' states.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        L_CHECK_F8()
    End Sub

    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        L_CHECK_F8()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The F8 caption lists the checked export formats. If neither is checked, Excel is checked
    ''' again, so at least one format is always selected.
    ''' </summary>
    Private Sub L_CHECK_F8()
        If tsm_EXART_EXCEL.Checked = True And tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:Excel/PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            F8.Text = "F8:Excel"
        ElseIf tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:PDF"
        Else
            tsm_EXART_EXCEL.Checked = True
            F8.Text = "F8:Excel"
        End If
    End Sub

    Private Sub tsm_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_N.Click
        OZANZ.Focus()
    End Sub

    Private Sub B_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsm_MAKRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MAKRO.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        tsm_EXART_EXCEL.ShowDropDown()
    End Sub

    Private Sub tsm_DRUZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUZ.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        tsm_EXART_EXCEL.ShowDropDown()
    End Sub

    Private Sub B_MARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_MARK.Click
        ' The button text holds the toggle state. It is flipped first, and the rows are then set
        ' to match the new text. Example: clicking while it reads "Alle Demarkieren" changes it to
        ' "Alle Markieren" and sets every MARK to False.
        If B_MARK.Text = "Alle Demarkieren" Then
            B_MARK.Text = "Alle Markieren"
        Else
            B_MARK.Text = "Alle Demarkieren"
        End If
        For Each ROW As UltraGridRow In OZANZ.Rows
            If B_MARK.Text = "Alle Markieren" Then
                ROW.Cells("MARK").Value = False
            Else
                ROW.Cells("MARK").Value = True
            End If
        Next
    End Sub

    Private Sub B_SUCH1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SUCH1.Click
        L_OZ_LIST()
    End Sub

    Private Sub ME_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Only modal instances are checked. A minimised modal form is returned to Normal after the
        ' message.
        If Me.Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann nicht 'minimiert' werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Ausnahmen sind die Varianten '215', '220' und '310'!")
            PutItemID(ASKText, "T3", "Aktivieren Sie dort ggf. >Programme>Positionsverwaltung>Suchen nach Positionen>'Parallelaufruf'.")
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
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, L_SCHRIST does not run and the menu is not reopened.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub cms_MARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_MARK.Click
        B_SELECT.PerformClick()
    End Sub

    Private Sub B_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SELECT.Click
        Try
            Dim x As Integer = 0
            For Each ROW As UltraGridRow In OZANZ.Rows
                ' A row counts as chosen when any of these thirteen data cells is selected. MARK
                ' is toggled on chosen rows and cleared on all other rows.
                If ROW.Cells("DROZ").Selected = True Or _
                    ROW.Cells("LVME").Selected = True Or _
                    ROW.Cells("DIMA").Selected = True Or _
                    ROW.Cells("KURZ").Selected = True Or _
                    ROW.Cells("PART").Selected = True Or _
                    ROW.Cells("EPFA").Selected = True Or _
                    ROW.Cells("EPKA").Selected = True Or _
                    ROW.Cells("EPZI").Selected = True Or _
                    ROW.Cells("GPLV").Selected = True Or _
                    ROW.Cells("PROZ").Selected = True Or _
                    ROW.Cells("VAME").Selected = True Or _
                    ROW.Cells("GPVA").Selected = True Or _
                    ROW.Cells("DILV").Selected = True Then
                    If ROW.Cells("MARK").Value = True Then
                        ROW.Cells("MARK").Value = False
                    Else
                        ROW.Cells("MARK").Value = True
                        ' x counts only rows that became marked. Rows toggled from marked to
                        ' unmarked are not counted.
                        x = x + 1
                    End If
                    ' Clearing the cell selection stops a second click from toggling the same rows
                    ' back.
                    ROW.Cells("DROZ").Selected = False
                    ROW.Cells("LVME").Selected = False
                    ROW.Cells("DIMA").Selected = False
                    ROW.Cells("KURZ").Selected = False
                    ROW.Cells("PART").Selected = False
                    ROW.Cells("EPFA").Selected = False
                    ROW.Cells("EPKA").Selected = False
                    ROW.Cells("EPZI").Selected = False
                    ROW.Cells("GPLV").Selected = False
                    ROW.Cells("PROZ").Selected = False
                    ROW.Cells("VAME").Selected = False
                    ROW.Cells("GPVA").Selected = False
                    ROW.Cells("DILV").Selected = False
                Else
                    ROW.Cells("MARK").Value = False
                End If
            Next
            ASKText = ""
            Dim Res As String = "Anzahl der selektierten Positionen = " & x.ToString("###0")
            ' When x is 0, the count text is replaced by the "none selected" message.
            If x = 0 Then Res = "Es sind keine selektierten Positionen vorhanden!"
            PutItemID(ASKText, "T0", Res)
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
        Catch ex As Exception
            ' Any error while walking the rows, such as a missing column, is reported as "no
            ' selected positions".
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine selektierten Positionen vorhanden!")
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
        End Try
    End Sub

    Private Sub F3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3.Click
        ' The DROZ of the active row is kept across the reload. With no active row the exception
        ' is ignored, and AktID stays "".
        Dim AktID As String = ""
        Try
            AktID = iBSStr(OZANZ.ActiveRow.Cells("DROZ").Value).Trim
        Catch ex As Exception
        End Try
        L_OZ_LIST()
        ' After the reload, the first row with the same DROZ is selected and activated. If none
        ' matches, nothing is selected. An empty AktID matches a row whose DROZ is blank.
        For Each ROW As UltraGridRow In OZANZ.Rows
            If iBSStr(ROW.Cells("DROZ").Value).Trim = AktID Then
                ROW.Selected = True : ROW.Activated = True
                Exit Sub
            End If
        Next
    End Sub

    Private Sub tsm_KABSA113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABSA113.Click
        ' This form is disabled while the modal dialog is open. Finally re-enables it even if
        ' ShowDialog fails. On error the list is not reloaded, and Dispose is reached only on
        ' success.
        Cursor.Current = Cursors.WaitCursor
        Dim KABSA113 As New KABSA113
        KABSA113.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABSA113.ShowDialog()
            KABSA113.Dispose()
        Catch ex As Exception
            Dim MyStack As New StackTrace
            Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_OZ_LIST()

    End Sub

    Private Sub tsm_KABVA220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABVA220.Click
        ' Same flow as KABSA113, but without the wait cursor: the form is disabled during the
        ' dialog and the list is reloaded only when no error occurred.
        Dim KABVA220 As New KABVA220
        KABVA220.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABVA220.ShowDialog()
            KABVA220.Dispose()
        Catch ex As Exception
            Dim MyStack As New StackTrace
            Dim Fehler As New Fehlermeldung(MyStack, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_OZ_LIST()
    End Sub
End Class
