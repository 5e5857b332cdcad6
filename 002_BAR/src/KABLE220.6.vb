' Event handlers for a form that shows an EKT list in the grid EKANZ; the list is loaded by
' calling L_HOLE_EKT with "K" or "P". The sort checkboxes CB_KA and CB_OZ, their mirror menu items
' tsm_SORT_KA and tsm_SORT_OZ, and the grade menu items tsm_08 to tsm_12 each act as a one-of-many
' group, and each change reloads the list. The export menu items set the F8 label through
' L_CHECK_F8. StartMerker stays True until the first Paint, and a few handlers ignore clicks until
' then. nrPROTO and dtPROTO count and record changed rows, and FormClosed reports them before it
' closes both ODBC connections.
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"
    Dim Me_Text As String = "EKT Liste [11.11.2020]"
    Dim AppVar As New AppVariable       'Variable
    Dim AppFarbe As New AppFarben       'Farben

    ''' <summary>
    ''' Both connections stay open for the form's lifetime and are closed in KABLE220_FormClosed;
    ''' tsm_INFO_Click runs its settings query on cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Each adapter pairs with the DataTable of the same suffix; in the handlers below only
    ''' daKAVOR/dtKAVOR are used, by tsm_INFO_Click.
    ''' </summary>
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABEKT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABTL As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABKAA As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABKAA As New DataTable
    Dim daKABKAN As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABKAN As New DataTable

    Dim dtEKT As New DataTable
    Dim daEKT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtAUS As New DataTable

    ''' <summary>
    ''' Change protocol: each row's TEXT column becomes one line of the protocol file written on
    ''' close, and nrPROTO above zero triggers the closing prompt.
    ''' </summary>
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim nrPROTO As Integer = 0

    ''' <summary>
    ''' True until the first Paint, so tsm_NORM_Click and tsm_SCHRIST_CheckedChanged do nothing
    ''' while the form is still being set up.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Window position used by tsm_NORM_Click, which resets both to 0 before placing the form.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim LoeschenAktiv As Boolean = False

#End Region


    Private Sub KABLE220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Flashes F7: the first colour is painted through Refresh, held for 100 ms, then replaced
        ' by F7_FARBE_H.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()

        'Protokoll Ausgeben
        If nrPROTO > 0 Then
            ' The ASK dialog is described by item IDs in ASKText: T0 to T5 are text lines, B0 to
            ' B5 button captions, BI the icon. DollarStatus is reset to 0 before the call and
            ' holds the result afterwards.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben '" & nrPROTO & "' Datensätze geändert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OK + Protokoll anzeigen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()
            ' Only a DollarStatus above 1 writes and opens the protocol; any other result skips
            ' the file.
            If DollarStatus > 1 Then
                ' The file lives in TMPDIR and is named per user; StreamWriter(path) overwrites an
                ' existing file, so each close starts a fresh protocol.
                Dim DatName As String = "Adressliste_" & AppVar.BENUTZER & ".txt" : Dim DatPfad As String = TMPDIR & "\" & DatName
                Dim DatInfo As New StreamWriter(DatPfad)
                DatInfo.Write("Protokoll der geänderten EKT's:  am " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
                DatInfo.Write(vbNewLine)
                ' This local drPROTO hides the field of the same name inside the loop.
                Dim drPROTO As DataRow
                For Each drPROTO In dtPROTO.Rows
                    DatInfo.Write(drPROTO.Item("TEXT") & vbNewLine)
                Next
                DatInfo.Close()
                Process.Start("notepad.exe", DatPfad)
            End If
            ' Reset so the count does not carry over if the form instance is used again.
            nrPROTO = 0
        End If

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        ' Both ODBC connections are closed on every close, whether or not changes were reported.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
    Private Sub KABLE220_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub KABLE220_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub
    Private Sub KABLE220_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' If neither sort box is checked, nothing is loaded.
        If CB_KA.Checked = True Then
            L_HOLE_EKT("K")
        ElseIf CB_OZ.Checked = True Then
            L_HOLE_EKT("P")
        End If


        ' Rows(0) throws on an empty grid, and so does a missing TEX column; the empty Catch then
        ' leaves focus where it was, with no message.
        Try
            EKANZ.Focus()
            EKANZ.Rows(0).Cells("TEX").Activated = True
            EKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub KABLE220_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The first Paint only clears the flag; every later Paint passes straight through.
        If StartMerker = True Then
            StartMerker = False
            Exit Sub
        End If
    End Sub
    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub
    Private Sub tsmFernwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Ignored before the first Paint, so setup code cannot resize the window.
        If StartMerker = True Then : Exit Sub : End If
        X_POS = 0 : Y_POS = 0
        ' Places a 950 x 768 window at the top-left of the desktop in Normal state, then calls
        ' L_SETZE_VG as FormClosed does.
        Me.Width = 950 : Me.Height = 768 : Me.WindowState = Windows.Forms.FormWindowState.Normal : Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub


    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Reopens the Options menu so it stays open after the click; the other option handlers
        ' below do the same.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        '6.5.2019
        Dim CMDINFO As New System.Data.Odbc.OdbcCommand
        ' ODBC uses positional "?" markers, so the two Parameters.Add calls must stay in the same
        ' order as PROGRAMM and BENUTZER in the SQL text.
        CMDINFO.Parameters.Clear()
        Using CMDINFO
            Try
                CMDINFO.Connection = cnnPGMKAIBS
                CMDINFO.CommandText = "SELECT * FROM KAVOR" + " " + "WHERE PROGRAMM = ?" + " and " + "BENUTZER = ?"
                CMDINFO.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = "GLOBAL"
                CMDINFO.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = "ALLE"
                CMDINFO.CommandType = CommandType.Text
                daKAVOR.SelectCommand = CMDINFO
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""
                ' Without the global settings row, a warning is shown and the method returns
                ' before the info window is opened.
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                Else
                    ' DRVOR holds an item-ID string; GetItemID below takes its "INFO" entry as the
                    ' folder of the info files.
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                End If


                ' Example: an INFO entry of " X:\Info " becomes "X:\Info\Adressliste" after Trim.
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & "Adressliste"

            Catch ex As Exception

            End Try
        End Using

        ' The Catch above is empty, so if the query throws, the info window still opens with
        ' whatever PROGRAMM_INFO already held.
        Dim FNANZ As New ANZINFO
        '11.5.2020
        Me.AddOwnedForm(FNANZ)
        FNANZ.ShowInTaskbar = True
        FNANZ.Text = Me.Text
        Try
            FNANZ.Show()
            FNANZ.Activate()

        Catch ex As Exception
            Dim FM As Fehlermeldung
            ' A failure to show the window is handed to Fehlermeldung with the current stack
            ' trace, and the method returns.
            FM = New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try


    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then : Exit Sub : End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub CB_KA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_KA.Click
        ' With automatic checking, clicking the box that is already checked unchecks it. This puts
        ' the check back and returns without a reload, so exactly one sort option stays selected.
        If CB_KA.Checked = False Then
            CB_KA.Checked = True
            Exit Sub
        End If
        ' Keeps the other box and both sort menu items in step before loading in cost-type order
        ' ("K").
        CB_OZ.Checked = False
        tsm_SORT_KA.Checked = True
        tsm_SORT_OZ.Checked = False
        L_HOLE_EKT("K")
    End Sub
    Private Sub CB_OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_OZ.Click
        If CB_OZ.Checked = False Then
            CB_OZ.Checked = True
            Exit Sub
        End If
        ' Same pattern as CB_KA_Click, mirrored; loads with "P".
        CB_KA.Checked = False
        tsm_SORT_KA.Checked = False
        tsm_SORT_OZ.Checked = True
        L_HOLE_EKT("P")
    End Sub
    Private Sub tsm_SORT_KA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_KA.Click
        ' A click that left the menu item unchecked is undone and returns without a reload, as in
        ' CB_KA_Click.
        If tsm_SORT_KA.Checked = False Then
            tsm_SORT_KA.Checked = True
            Exit Sub
        End If
        tsm_SORT_OZ.Checked = False
        ' Mirrors the menu choice onto the checkboxes, so Shown and the grade handlers, which read
        ' CB_KA and CB_OZ, see the same sort.
        CB_KA.Checked = True
        CB_OZ.Checked = False
        L_HOLE_EKT("K")
    End Sub
    Private Sub tsm_SORT_OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_OZ.Click
        If tsm_SORT_OZ.Checked = False Then
            tsm_SORT_OZ.Checked = True
            Exit Sub
        End If
        tsm_SORT_KA.Checked = False
        CB_KA.Checked = False
        CB_OZ.Checked = True
        L_HOLE_EKT("P")
    End Sub
    Private Sub B_MARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_MARK.Click
        ' The caption is toggled first, and the new caption then decides the value. Example: with
        ' "Alle Markieren" showing, a click changes the caption to "Alle Demarkieren" and sets MAR
        ' to True in every row.
        If B_MARK.Text = "Alle Demarkieren" Then
            B_MARK.Text = "Alle Markieren"
        Else
            B_MARK.Text = "Alle Demarkieren"
        End If
        Dim ROW As UltraGridRow

        ' EKANZ.Rows covers the top-level rows only.
        For Each ROW In EKANZ.Rows
            If B_MARK.Text = "Alle Markieren" Then
                ROW.Cells("MAR").Value = False
            Else
                ROW.Cells("MAR").Value = True
            End If

        Next
    End Sub
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        ' The notice appears only when the option is switched on; switching it off just reopens
        ' the menu.
        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
            Call ASK()

        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        ' L_CHECK_F8 updates the F8 caption and prevents both formats from being off at once.
        L_CHECK_F8()
    End Sub
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        L_CHECK_F8()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        ' Only keeps the menus open; the option itself is read elsewhere.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        ' The five grade items act as a radio group. Clicking the checked item unchecks it; this
        ' re-checks it and returns without clearing the others or reloading.
        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        ' The current sort decides the reload; when CB_KA is unchecked the list loads with "P"
        ' even if CB_OZ is also unchecked.
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        Else
            L_HOLE_EKT("P")
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        ' Same radio-group logic as tsm_08_Click for this grade item.
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        Else
            L_HOLE_EKT("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        ' Same radio-group logic as tsm_08_Click for this grade item.
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        Else
            L_HOLE_EKT("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        ' Same radio-group logic as tsm_08_Click for this grade item.
        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        Else
            L_HOLE_EKT("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        ' Same radio-group logic as tsm_08_Click for this grade item.
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        Else
            L_HOLE_EKT("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub L_CHECK_F8()
        ' The F8 caption shows the chosen export formats. Example: with Excel checked and PDF
        ' unchecked it reads "F8:Excel"; with both unchecked, Excel is checked again, so one
        ' format is always selected.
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
    Private Sub tsm_OZ_LV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OZ_LV.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_OZ.ShowDropDown()
        ' Unlike the grade handlers, no reload happens when neither sort box is checked.
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        ElseIf CB_OZ.Checked Then
            L_HOLE_EKT("P")
        End If

    End Sub
    Private Sub tsm_OZ_ME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OZ_ME.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_OZ.ShowDropDown()
        ' Reloads with the current sort only; nothing is loaded if neither box is checked.
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        ElseIf CB_OZ.Checked Then
            L_HOLE_EKT("P")
        End If
    End Sub
    Private Sub tsm_OZ_TX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OZ_TX.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_OZ.ShowDropDown()
        ' Reloads with the current sort only; nothing is loaded if neither box is checked.
        If CB_KA.Checked Then
            L_HOLE_EKT("K")
        ElseIf CB_OZ.Checked Then
            L_HOLE_EKT("P")
        End If
    End Sub
    Private Sub CB_KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KA.Enter
        Call iBS_SetStatusText("Sortierreihenfolge: Nach Kostenarten")
        ' Highlights the focused box and shows its sort order in the status line; CB_KA_Leave
        ' undoes both.
        CB_KA.BackColor = FARBE_AKT_H


    End Sub
    Private Sub CB_KA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KA.KeyDown
        ' Up and Down move between the two sort boxes and Enter moves to CB_OZ; the other listed
        ' keys are caught and do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KA.Focus()
            Case Keys.Down
                CB_OZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.End
            Case Keys.Home
            Case Keys.Enter
                CB_OZ.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_KA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KA.Leave
        Call iBS_SetStatusText("")
        ' Restores the opaque light-gray background that the Enter handler replaced.
        CB_KA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_OZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_OZ.Enter
        Call iBS_SetStatusText("Sortierreihenfolge: Positionen | Kostenarten.")
        CB_OZ.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_OZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_OZ.KeyDown
        ' Same key handling as CB_KA_KeyDown; from CB_OZ, Down and Enter keep focus here.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KA.Focus()
            Case Keys.Down
                CB_OZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.End
            Case Keys.Home
            Case Keys.Enter
                CB_OZ.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_OZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_OZ.Leave
        Call iBS_SetStatusText("")
        CB_OZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub B_MARK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MARK.MouseEnter
        ' Hover effect: bold text and focus on entry; MouseLeave puts back the FTAbi colour and
        ' the FTAf0 font. The same pattern is used for F7 and F8.
        Dim MARK As Control = B_MARK
        MARK.ForeColor = FTAbs
        MARK.Font = New Font(FTAfx, 8, FontStyle.Bold)
        MARK.Focus()
    End Sub
    Private Sub B_MARK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MARK.MouseLeave
        Dim MARK As Control = B_MARK
        MARK.ForeColor = FTAbi
        MARK.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        Dim F7L As Control = F7
        F7L.ForeColor = FTAbs
        ' A new Font object is created on each mouse entry.
        F7L.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7L.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        Dim F7L As Control = F7
        F7L.ForeColor = FTAbi
        F7L.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        Dim F8L As Control = F8
        F8L.ForeColor = FTAbs
        F8L.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8L.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        Dim F8L As Control = F8
        F8L.ForeColor = FTAbi
        F8L.Font = FTAf0
    End Sub
    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        ' Passes the F12 click to L_LOE_EKT.
        L_LOE_EKT()
    End Sub
End Class
