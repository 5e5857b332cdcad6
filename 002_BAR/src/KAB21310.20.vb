' Drives a form for entering a calculation line on a sheet: header fields (BLATT, KZ, KOM_9,
' FAKTOR) with arrow and Enter navigation, a calculation grid (FOEIN), and F5/F8 buttons that run
' the shared routine L_RECHNEN. F5 only calculates, and for KABME310_FNR 56 also reports the sum
' in erg. F8 calculates, stops if DollarStatus turns negative, runs L_ME_OK, may mark 'S' rows in
' KABMED, then closes the form. Leaving a filled BLATT field creates the KABMEK sheet record when
' none exists. StartMerker and KeineTrigger let handlers skip their work, and DollarStatus carries
' the answer from the ASK dialog back to the caller.
Imports ibs.Strings
Imports iBSEXT.Shortcuts
Imports iBSEXT.Variables
Imports iBSEXT.Colors

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Threading

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared

Imports iBSNumberDLL4
Imports iBSNumberDLL5

Imports System.Data.Odbc
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Imports System.Windows.Forms
Imports System.IO.Compression
Imports System.Net.Mail
Imports System.Net.Mime

Imports System.Diagnostics

Imports GL
Imports GL.GLModule

Imports System.Data.SqlClient

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Me_Text As String = " [13.04.2023]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Every command built in this file runs on cnnPGMKAIBS, for both the KABMEK lookup and insert
    ''' and the KABMED update.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASFOR As New OdbcDataAdapter
    Dim dtKASFOR As New DataTable
    ''' <summary>
    ''' BLATT_Leave points this adapter's SelectCommand at its lookup and then calls Update with a
    ''' newly added row. The adapter therefore needs an insert command available when that happens.
    ''' </summary>
    Dim daKABMEK As New OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKABMED1 As New OdbcDataAdapter
    Dim dtKABMED1 As New DataTable
    Dim daKABKTR As New OdbcDataAdapter
    Dim dtKABKTR As New DataTable
    Dim dtADR As New DataTable

    ''' <summary>
    ''' StartMerker starts True, and while it stays True tsm_NORM_Click and BLATT_Leave return at
    ''' once. KeineTrigger set to True makes those same two handlers skip their work.
    ''' </summary>
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    Dim KeineTrigger As Boolean = False
    Dim StartMerker As Boolean = True

    Dim ebene As Integer = 1

    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True

    Dim AKT_FELD As String = ""

    Dim P_SORT As String = ""

    Dim ka_gruppe As String = "A"

    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim dtMED As New DataTable
    Dim ZielAdresse As String = ""

    Dim AnzahlVariable As Integer = 0
    Dim MaxVariable As Integer = 0

    ''' <summary>
    ''' Result of L_RECHNEN as F5 reads it. F5 shows it with the format "###,###,##0.000", so 1234.5
    ''' appears as 1,234.500 with the current culture's separators.
    ''' </summary>
    Dim erg As Decimal = 0

    ''' <summary>
    ''' F8_GotFocus redirects focus only while this is 0 and then sets it to 1. Later focus on F8
    ''' therefore stays on the button.
    ''' </summary>
    Dim f8_focus As Integer = 0

    ''' <summary>
    ''' Set to "F5" or "F8" just before L_RECHNEN runs, recording which button started the
    ''' calculation.
    ''' </summary>
    Dim f5f8 As String = ""

    Dim ldatum As Date = Date.Today

    Dim ttab() As String = New String(5) {}

    Dim w3_akt As Boolean = True

    Dim AdresseOrg As String = ""
    Dim LetzteAdresse As String = ""

    Dim PaintMerker As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub


#Region "MENÜ- und TOOLBAREVENTS"

    ' Programm BERECHNER aufrufen
    Private Sub cnm218_Rechner_Click(sender As System.Object, e As System.EventArgs) Handles cnm218_Rechner.Click
        ' Starts the Windows calculator directly, while the toolbar button goes through RECHNER()
        ' instead.
        Process.Start("calc.exe")
    End Sub

    ' Programm EDITOR aufrufen
    Private Sub cnm218_Editor_Click(sender As System.Object, e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ' Fernwartung 
    Private Sub tsm_Fernwartung_Click(sender As System.Object, e As System.EventArgs) Handles tsm_Fernwartung.Click
        ' Hands off to tsm_FAVI so both menu entries run the same remote-support call.
        tsm_FAVI.PerformClick()
    End Sub

    ' Programm beenden (Close)
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    ' Programm BERECHNER aufrufen
    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    ' Programm EDITOR aufrufen
    Private Sub tsb_EDITOR_Click(sender As System.Object, e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    ' Hardcopy erzeugen
    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ' Normalbild
    Private Sub tsb_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsb_NORM.Click
        ' Reuses the menu handler, so the toolbar button is bound by the same StartMerker and
        ' KeineTrigger checks.
        tsm_NORM.PerformClick()
    End Sub

    ' Normalbild
    Private Sub tsm_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NORM.Click

        ' While the form is still starting, the window is not resized.
        If StartMerker Then
            Exit Sub
        End If

        If KeineTrigger = True Then Exit Sub

        ' Sets the window to a fixed 750 by 900 at the desktop's top-left corner, with the
        ' horizontal splitter at 60 pixels.
        X_POS = 0
        Y_POS = 0

        Me.Width = 750
        Me.Height = 900
        SPLITTER_HOR.SplitterDistance = 60

        ' The window is put back to Normal before SetDesktopBounds so the new position and size
        ' apply to the visible window rather than to a maximized one.
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    ' Tooltip ein- bzw. ausschalten
    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        ' Clicking a menu item closes the drop-down, so ShowDropDown opens the options menu again
        ' after the tooltip setting is switched.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

#Region "F5-BUTTONEVENT"

    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click

        ' DollarStatus is reset before L_RECHNEN so that a leftover value from an earlier dialog
        ' does not carry into this calculation.
        DollarStatus = 0
        f5f8 = "F5"
        L_RECHNEN()

        ' Only form number 56 shows the sum as an information box. For all other numbers F5
        ' calculates silently.
        If KABME310_FNR = 56 Then
            ' ASKText is built from keyed entries: T0 to T5 carry message lines, B0 to B5 button
            ' captions, and BI a one-letter code (I, W, F or ? in this file). ASK reports the
            ' chosen button in DollarStatus.
            ASKText = ""
            GL.ufModule.PutItemID(ASKText, "T0", "Summe der Lieferscheine: " & erg.ToString("###,###,##0.000"))
            GL.ufModule.PutItemID(ASKText, "T1", "")
            GL.ufModule.PutItemID(ASKText, "T2", "")
            GL.ufModule.PutItemID(ASKText, "T3", "")
            GL.ufModule.PutItemID(ASKText, "T4", "")
            GL.ufModule.PutItemID(ASKText, "T5", "")
            GL.ufModule.PutItemID(ASKText, "B0", "OK")
            GL.ufModule.PutItemID(ASKText, "B1", "")
            GL.ufModule.PutItemID(ASKText, "B2", "")
            GL.ufModule.PutItemID(ASKText, "B3", "")
            GL.ufModule.PutItemID(ASKText, "B4", "")
            GL.ufModule.PutItemID(ASKText, "B5", "")
            GL.ufModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If

    End Sub

#End Region

#Region "F8-BUTTONEVENT"

    Private Sub F8_Click(sender As System.Object, e As System.EventArgs) Handles F8.Click

        f5f8 = "F8"
        DollarStatus = 0

        ' Flashes the button for 100 ms as feedback. Refresh paints the colour before Sleep blocks
        ' the UI thread, because otherwise the change would never be seen.
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        L_RECHNEN()

        ' A negative DollarStatus from L_RECHNEN aborts the save and leaves the form open.
        If DollarStatus < 0 Then
            Exit Sub
        End If

        L_ME_OK()

        If KABME310_SME = True Then
            ' The 'S' rows are marked only for an empty, Z, E or P line code, so a helper line (H)
            ' leaves them unchanged.
            If (KZ.Value = "" Or KZ.Value = "Z" Or KZ.Value = "E" Or KZ.Value = "P") Then
                Using cmd As OdbcCommand = New OdbcCommand
                    Try

                        cmd.Connection = cnnPGMKAIBS

                        cmd.Parameters.Clear()

                        ' Within one UPDATE the right-hand TERM is read before the assignment, so
                        ' KOM receives the old TERM text before TERM is emptied and ERG zeroed.
                        ' Only rows of the current firm, project and OZ with KZ 'S' are touched.
                        cmd.CommandText = "UPDATE KABMED SET KZ = '*', KOM = TERM, TERM = '', ERG = 0 WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ = ?"

                        ' ODBC binds "?" placeholders by position, not by name, so these Add calls
                        ' must keep the order FIRMA, PROJEKT, OZ, KZ.
                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                        cmd.Parameters.Add("KZ", OdbcType.Char).Value = "S"

                        cmd.CommandType = CommandType.Text

                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex, False)
                        ' When the update fails, the error is reported and the form stays open
                        ' instead of closing.
                        Exit Sub
                    End Try
                End Using
            End If
        End If

        L_SETZE_VG()

        Me.Close()

    End Sub

    Private Sub F8_GotFocus(sender As Object, e As System.EventArgs) Handles F8.GotFocus

        ' On the first focus only, input moves to D when it is enabled, otherwise into the grid.
        If f8_focus = 0 Then

            If D.Enabled = False Then
                Try
                    FOEIN.Focus()
                    Dim rowEnum As RowEnumerator
                    rowEnum = FOEIN.Rows.GetEnumerator()
                    ' The loop stops after the first row, so only that row's WE1 cell is
                    ' activated. With an empty grid nothing is activated and the grid just takes
                    ' focus.
                    While rowEnum.MoveNext()
                        With DirectCast(rowEnum.Current(), UltraGridRow)
                            .Cells("WE1").Activated = True
                            Exit While
                        End With
                    End While
                Catch ex As Exception
                    FOEIN.Focus()
                End Try
                ' Opens the editor on whatever cell is active, so the user can type into WE1
                ' straight away.
                FOEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Else
                D.Focus()
            End If

        End If

        f8_focus = 1

    End Sub

#End Region

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

#Region "BLATT-Events"

    ''' <summary>
    ''' Highlights the field while it has focus and shows its purpose in the status bar. The Leave
    ''' handler restores the display colours.
    ''' </summary>
    Private Sub BLATT_Enter(sender As Object, e As EventArgs) Handles BLATT.Enter
        BLATT.ForeColor = FARBE_AKT_V
        BLATT.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer des Aufmaßblattes")
    End Sub

    Private Sub BLATT_KeyDown(sender As Object, e As KeyEventArgs) Handles BLATT.KeyDown

        ' The flag starts True and is cleared when the field is empty on Down or Enter. A cleared
        ' flag shows the warning and sends focus back to BLATT, overriding the earlier move to
        ' KOM_9.
        Dim fehler As Boolean = True

        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                If BLATT.Value = "" Then
                    fehler = False
                End If
                KOM_9.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                If BLATT.Value = "" Then
                    fehler = False
                End If
                KOM_9.Focus()
            ' KeyValue 127 triggers the F7 button.
            Case 127
                F7.PerformClick()
        End Select

        If fehler = False Then
            ASKText = ""
            GL.ufModule.PutItemID(ASKText, "T0", "Eine Blattnummer muß eingegeben werden!")
            GL.ufModule.PutItemID(ASKText, "T1", "")
            GL.ufModule.PutItemID(ASKText, "T2", "")
            GL.ufModule.PutItemID(ASKText, "T3", "")
            GL.ufModule.PutItemID(ASKText, "T4", "")
            GL.ufModule.PutItemID(ASKText, "T5", "")
            GL.ufModule.PutItemID(ASKText, "B0", "OK")
            GL.ufModule.PutItemID(ASKText, "B1", "")
            GL.ufModule.PutItemID(ASKText, "B2", "")
            GL.ufModule.PutItemID(ASKText, "B3", "")
            GL.ufModule.PutItemID(ASKText, "B4", "")
            GL.ufModule.PutItemID(ASKText, "B5", "")
            GL.ufModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            BLATT.Focus()
        End If

    End Sub

    Private Sub BLATT_Leave(sender As Object, e As EventArgs) Handles BLATT.Leave

        BLATT.ForeColor = FARBE_ANZ_V
        BLATT.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        ' Nothing is looked up while the form is starting or when the sheet number is empty.
        If StartMerker = True Or BLATT.Value = "" Then
            Exit Sub
        End If

        If KeineTrigger = True Then Exit Sub

        Using cmd As OdbcCommand = New OdbcCommand

            cmd.Parameters.Clear()

            Try

                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT.Value).Trim

                cmd.CommandType = CommandType.Text

                daKABMEK.SelectCommand = cmd

                ' A fresh table is filled each time, so it takes its columns from the KABMEK
                ' query. NewRow below relies on those columns even when the query finds no rows.
                dtKABMEK = New DataTable

                dtKABMEK.Clear()

                daKABMEK.Fill(dtKABMEK)

                ' The sheet already exists for this firm and project, so no record is created.
                If dtKABMEK.Rows.Count > 0 Then Exit Sub

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False)
            End Try
        End Using

        Dim row As DataRow
        row = dtKABMEK.NewRow

        Try

            row("FIRMA") = PR_FIRMA
            row("PROJEKT") = PROJEKT_NR
            ' Trimmed exactly as in the lookup, so the inserted key matches what the next lookup
            ' searches for.
            row("BLATT") = iBSStr(BLATT.Value).Trim
            ' A new sheet starts active with today's capture date and an empty text. FA_MENGE is
            ' switched on and the other five quantity flags are off.
            row("AKTIV_KZ") = iBSDBBool(True)
            row("TEXT_01") = ""
            row("DATUM_ERF") = Date.Today
            row("FA_MENGE") = iBSDBBool(True)
            row("LV_MENGE") = iBSDBBool(False)
            row("GS_MENGE") = iBSDBBool(False)
            row("VA_MENGE") = iBSDBBool(False)
            row("GL_MENGE") = iBSDBBool(False)
            row("AU_MENGE") = iBSDBBool(False)
            dtKABMEK.Rows.Add(row)

            Try
                ' Update writes the added row through daKABMEK. An error is reported and the
                ' method stops.
                daKABMEK.Update(dtKABMEK)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try
    End Sub

#End Region

#Region "KZ-Events"

    Private Sub KZ_Enter(sender As Object, e As EventArgs) Handles KZ.Enter
        KZ.ForeColor = FARBE_AKT_V
        KZ.BackColor = FARBE_AKT_H
        ' The status text lists blank, H and Z. KZ_Leave also accepts P.
        iBS_SetStatusText("Kennzeichen der Rechenzeile: Keine Eingabe=Normale Rechenzeile, H=Hilfsrechnung, Z=Zwischensumme")
    End Sub

    ''' <summary>
    ''' Up returns to BLATT, and Down or Enter move on to KOM_9, following the order of the header
    ''' fields.
    ''' </summary>
    Private Sub KZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BLATT.Focus()
            Case Keys.Down
                KOM_9.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                KOM_9.Focus()
            Case 127

        End Select
    End Sub

    Private Sub KZ_Leave(sender As Object, e As EventArgs) Handles KZ.Leave

        KZ.ForeColor = FARBE_ANZ_V
        KZ.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        ' Accepted codes are empty, H, Z and P, and each returns without a message. Any other
        ' value shows an error and the field is cleared, so for example "X" leaves KZ empty.
        If KZ.Value = "" Then
            Exit Sub
        End If

        If KZ.Value = "H" Then
            Exit Sub
        End If

        If KZ.Value = "Z" Then
            Exit Sub
        End If

        If KZ.Value = "P" Then
            Exit Sub
        End If

        ASKText = ""
        GL.ufModule.PutItemID(ASKText, "T0", "Das eingegebene Kennzeichen '" & KZ.Value & "' ist nicht vorhanden!")
        GL.ufModule.PutItemID(ASKText, "T1", "(Nur 'H', 'Z' und 'P' erlaubt!)")
        GL.ufModule.PutItemID(ASKText, "T2", "")
        GL.ufModule.PutItemID(ASKText, "T3", "")
        GL.ufModule.PutItemID(ASKText, "T4", "")
        GL.ufModule.PutItemID(ASKText, "T5", "")
        GL.ufModule.PutItemID(ASKText, "B0", "OK")
        GL.ufModule.PutItemID(ASKText, "B1", "")
        GL.ufModule.PutItemID(ASKText, "B2", "")
        GL.ufModule.PutItemID(ASKText, "B3", "")
        GL.ufModule.PutItemID(ASKText, "B4", "")
        GL.ufModule.PutItemID(ASKText, "B5", "")
        GL.ufModule.PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        KZ.Value = ""
        Exit Sub

    End Sub

#End Region

#Region "KOM-Events"

    Private Sub KOM_9_Enter(sender As Object, e As EventArgs) Handles KOM_9.Enter
        KOM_9.ForeColor = FARBE_AKT_V
        KOM_9.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kurzkommentar [Maximal 9 Stellen]")
    End Sub

    ''' <summary>
    ''' Up goes back to KZ, and Down or Enter move on to FAKTOR.
    ''' </summary>
    Private Sub KOM_9_KeyDown(sender As Object, e As KeyEventArgs) Handles KOM_9.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KZ.Focus()
            Case Keys.Down
                FAKTOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                FAKTOR.Focus()
            Case 127

        End Select
    End Sub

    Private Sub KOM_9_Leave(sender As Object, e As EventArgs) Handles KOM_9.Leave
        KOM_9.ForeColor = FARBE_ANZ_V
        KOM_9.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

#End Region

#Region "FAKTOR"

    Private Sub FAKTOR_Enter(sender As Object, e As EventArgs) Handles FAKTOR.Enter
        FAKTOR.ForeColor = FARBE_AKT_V
        FAKTOR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mit diesem Faktor [+/-] wird das Ergebnis der Berechnung multipliziert.")
    End Sub

    ''' <summary>
    ''' Down and Enter go to D when it is enabled and otherwise straight to the grid, matching the
    ''' choice made in F8_GotFocus.
    ''' </summary>
    Private Sub FAKTOR_KeyDown(sender As Object, e As KeyEventArgs) Handles FAKTOR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                KOM_9.Focus()
            Case Keys.Down
                If D.Enabled = True Then
                    D.Focus()
                Else
                    FOEIN.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                If D.Enabled = True Then
                    D.Focus()
                Else
                    FOEIN.Focus()
                End If
            Case 127

        End Select

    End Sub

    Private Sub FAKTOR_Leave(sender As Object, e As EventArgs) Handles FAKTOR.Leave

        ' Values above 999.999 are rejected with a warning and the field is cleared. This limits
        ' the factor to three digits before and three after the decimal point.
        If Convert.ToDouble(iBSDec(FAKTOR.Value)) > 999.999 Then
            ASKText = ""
            GL.ufModule.PutItemID(ASKText, "T0", "Der eingegebene Faktor ist zu groß!")
            GL.ufModule.PutItemID(ASKText, "T1", "Maximale Eingabe: 3 Vor- und 3 Nachkommastellen.")
            GL.ufModule.PutItemID(ASKText, "T2", "")
            GL.ufModule.PutItemID(ASKText, "T3", "")
            GL.ufModule.PutItemID(ASKText, "T4", "")
            GL.ufModule.PutItemID(ASKText, "T5", "")
            GL.ufModule.PutItemID(ASKText, "B0", "OK")
            GL.ufModule.PutItemID(ASKText, "B1", "")
            GL.ufModule.PutItemID(ASKText, "B2", "")
            GL.ufModule.PutItemID(ASKText, "B3", "")
            GL.ufModule.PutItemID(ASKText, "B4", "")
            GL.ufModule.PutItemID(ASKText, "B5", "")
            GL.ufModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            FAKTOR.Value = ""
        End If

        FAKTOR.ForeColor = FARBE_ANZ_V
        FAKTOR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Rounds by formatting and parsing back with three decimals, so 1.23456 becomes 1.235. A
        ' zero result is shown as an empty field rather than 0.000.
        Dim fak As Decimal = CDec(iBSDec(FAKTOR.Value).ToString("##0.000"))
        If fak = 0 Then
            FAKTOR.Value = ""
        Else
            FAKTOR.Value = fak.ToString("##0.000")
        End If

        ' Only form number 23 offers to copy the factor into the calculation lines, and only when
        ' the factor is not zero.
        If fak <> 0 And KABME310_FNR = 23 Then

            ASKText = ""
            GL.ufModule.PutItemID(ASKText, "T0", "Soll der Faktor '" & fak.ToString("##0.000") & "' in alle Rechenzeilen übernommen werden?")
            GL.ufModule.PutItemID(ASKText, "T1", "")
            GL.ufModule.PutItemID(ASKText, "T2", "")
            GL.ufModule.PutItemID(ASKText, "T3", "")
            GL.ufModule.PutItemID(ASKText, "T4", "")
            GL.ufModule.PutItemID(ASKText, "T5", "")
            GL.ufModule.PutItemID(ASKText, "B0", "OK")
            GL.ufModule.PutItemID(ASKText, "B1", "Nein")
            GL.ufModule.PutItemID(ASKText, "B2", "")
            GL.ufModule.PutItemID(ASKText, "B3", "")
            GL.ufModule.PutItemID(ASKText, "B4", "")
            GL.ufModule.PutItemID(ASKText, "B5", "")
            GL.ufModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' DollarStatus 1 is the OK answer. Any other answer leaves the grid rows unchanged.
            If DollarStatus = 1 Then
                For R As Integer = 0 To (FOEIN.Rows.Count - 1)
                    ' Copying stops at the first row with an empty ADR, so rows below that gap
                    ' keep their own factor.
                    If FOEIN.Rows(R).Cells("ADR").Value = "" Then Exit For
                    FOEIN.Rows(R).Cells("FAK").Value = fak.ToString("##0.000")
                Next
            End If
        End If

    End Sub

#End Region


End Class
