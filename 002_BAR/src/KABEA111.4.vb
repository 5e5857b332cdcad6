' Runs a form that restores and saves its own window layout per program and user, shows the
' current project in its title, and checks the values typed into the EPAUF_KA fields against the
' NUMMER column of the KAANZ grid. L_HOLE_VG reads or creates the settings record in KAVOR and
' applies its size, position, splitter and menu ticks, then reads the user's KAUSER record.
' L_SETZE_VG, called on close and on layout reset, writes the current layout back into that same
' record, so the record must already exist. Both methods share daKAVOR and dtKAVOR, and every
' query here runs on cnnPGMKAIBS. StartMerker stays True until the first paint, which focuses
' EPAUF_KA1 and lets tsm_NORM act.
Option Explicit On
Option Infer Off

Imports System.Data.Odbc
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Class KABEA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes the editor's value into the named column as a Long when it is set and non-zero;
    ''' otherwise writes DBNull when ue_DBNull is True, or ue_Wert when it is False. Example: Value
    ''' 0 with ue_DBNull False and ue_Wert 5 stores 5. A non-numeric value makes CLng throw, and the
    ''' exception goes to the caller.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean,
                           ByVal ue_Wert As Long)


        Dim qFeld1 As String

        If Not ue_UNE.Value Is Nothing Then
            qFeld1 = ue_UNE.Value.ToString
            If qFeld1 <> "" Then
                ' Zero counts as "no value", the same as Nothing or an empty text.
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = System.DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If


    End Sub

    Private Sub KABEA111_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' L_START runs before translation, so any control text it sets is translated as well.
        Call L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Reads the project row for PR_FIRMA and PROJEKT_AKT and appends its number and description to
    ''' the window title. When no row is found or the query fails, the title is left unchanged.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmdInsert As New OdbcCommand

        cmdInsert.Parameters.Clear()

        Try
            Try
                cmdInsert.Connection = cnnPGMKAIBS
                cmdInsert.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                cmdInsert.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdInsert.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT

                cmdInsert.CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmdInsert

                ' A fresh table is used on each call, so rows from an earlier project never
                ' remain.
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
                If dtKABPRO.Rows.Count = 0 Then
                    Exit Sub
                End If

            Catch ex As Exception
                Dim STrace As New StackTrace
                Dim Fehler As New Fehlermeldung(STrace, ex, False, "")
                Exit Sub
            End Try
        Finally
            If Not cmdInsert Is Nothing Then
                cmdInsert.Dispose()
            End If
        End Try

        ' Example: a title "A" with NUMMER "12 " and KUBEZ1 "Bau" becomes "A · 12 · Bau"; only the
        ' first returned row is used.
        Me.Text = Me.Text + " · " + iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim + " · " _
        + iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

    End Sub

    ''' <summary>
    ''' Restores the window layout from the KAVOR settings record for this form name and user,
    ''' creating the record with defaults when none exists. It then loads the user's KAUSER record
    ''' and sets the key colours.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' The grid layout is keyed by company, form name and user under the layout name
        ' "STANDARD".
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdInsert As New OdbcCommand

        cmdInsert.Parameters.Clear()

        Try
            Try
                cmdInsert.Connection = cnnPGMKAIBS
                cmdInsert.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdInsert.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdInsert.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdInsert.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdInsert
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The builder's commands let daKAVOR.Update write back the row added below.
                Dim cb As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                Dim DRVOR As String = ""
                ' A zero result means there is no record yet; a default one is built and saved at
                ' once, so L_SETZE_VG later finds a row to update.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim drNew As DataRow

                    drNew = dtKAVOR.NewRow

                    ' DRVOR holds all settings as keyed entries in one string, read back with
                    ' GetItemID.
                    PutItemID(DRVOR, "tsm_TT", "T")
                    PutItemID(DRVOR, "SPLITTER_VER", "250")
                    PutItemID(DRVOR, "X_POS", "0")
                    PutItemID(DRVOR, "Y_POS", "0")
                    PutItemID(DRVOR, "ME_X", "915")
                    PutItemID(DRVOR, "ME_Y", "490")
                    PutItemID(DRVOR, "MERKER_MAX", "F")

                    drNew.Item("DRVOR") = DRVOR
                    drNew.Item("PROGRAMM") = Me.Name
                    drNew.Item("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(drNew)
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' Only the first returned row is used.
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                End If
                ' When the window was saved maximized, X_POS and Y_POS are not read, so the
                ' display check below uses their current field values.
                If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Dim ME_X As Integer = 900
                    Dim ME_Y As Integer = 475

                    Try
                        ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                        ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                        ' Stored sizes below 200 fall back to the defaults; for example ME_X 150
                        ' becomes 915 while ME_Y 600 stays 600.
                        If ME_X < 200 Then ME_X = 915
                        If ME_Y < 200 Then ME_Y = 490
                    Catch ex As Exception
                        ME_X = 915
                        ME_Y = 490
                    End Try

                    X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                    Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                    ' A stored X_POS of 0, as in the default record, centres the window rather
                    ' than placing it.
                    If X_POS = 0 Then
                        Me.StartPosition = FormStartPosition.CenterScreen
                    Else
                        Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                    End If
                End If

                Dim screens() As Screen
                screens = Screen.AllScreens

                Dim pos_ok As Boolean = False
                Dim Displays As String = ""

                ' The window is reset only when its position lies past the right or bottom edge
                ' of every display.
                For Each d As Screen In screens
                    Displays = Displays + d.DeviceName
                    Dim WI As Integer = d.Bounds.Right
                    Dim HE As Integer = d.Bounds.Bottom

                    ' Positions left of or above a display still pass, since only its right and
                    ' bottom bounds are compared.
                    If X_POS <= WI AndAlso Y_POS <= HE Then
                        pos_ok = True
                        Exit For
                    End If

                Next

                If Not pos_ok Then
                    ' StartMerker is cleared so that tsm_NORM_Click does not return early, and it
                    ' is set again so that the first paint still moves focus to EPAUF_KA1.
                    StartMerker = False
                    ' Resets the size, position and splitter and saves them at once through
                    ' L_SETZE_VG.
                    tsm_NORM.PerformClick()

                    StartMerker = True
                End If

                ' A missing tsm_SCHRIST entry leaves the option off; only "T" turns it on and
                ' applies it through L_SCHRIST.
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                ' A missing tsm_TT entry counts as on; only a stored value other than "T" turns it
                ' off.
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                Dim SplitterD As Integer = 0

                Try
                    SplitterD = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                    ' A stored 0 or missing entry gives the default distance of 250.
                    If SplitterD = 0 Then SplitterD = 250
                    SPLITTER_VER.SplitterDistance = SplitterD
                Catch ex As Exception
                    SPLITTER_VER.SplitterDistance = 250
                    ' Returning here skips the border style, the user record and the key colours.
                    Exit Sub
                End Try
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            Catch ex As Exception
                ' Any error in the settings part is reported; the user record and the key colours are still read.
                Dim STrace As New StackTrace
                Dim Fehler As New Fehlermeldung(STrace, ex, False, "")
            End Try
        Finally
            If Not cmdInsert Is Nothing Then
                cmdInsert.Dispose()
            End If

        End Try

        ' This second block runs even after an error in the settings part above.
        Dim cmdInsert_AB As New OdbcCommand

        Try
            cmdInsert_AB.Connection = cnnPGMKAIBS
            cmdInsert_AB.CommandText = _
                "SELECT * " & _
                "FROM KAUSER " & _
                "WHERE BENUTZER = ?"

            cmdInsert_AB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdInsert_AB.CommandType = CommandType.Text

            daKAUSER.SelectCommand = cmdInsert_AB
            daKAUSER.Fill(dtKAUSER)


            ' With no KAUSER row for the user, Rows(0) throws; the error is reported and the key
            ' colours are not set.
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0)("PROJEKT")).Trim

            Dim cbKASRT As New OdbcCommandBuilder(daKAUSER)

            daKAUSER.InsertCommand = cbKASRT.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cbKASRT.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cbKASRT.GetDeleteCommand(True)


        Catch ex As Exception
            Dim STrace As New StackTrace
            Dim Fehler As New Fehlermeldung(STrace, ex, False, "")
            Exit Sub
        Finally
            cmdInsert_AB.Dispose()
            If Not cmdInsert_AB Is Nothing Then
                cmdInsert_AB.Dispose()
            End If
        End Try

        ' Farben Funktionstasten
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the current window state, position, size, splitter distance and menu ticks into the
    ''' existing KAVOR record for this form name and user. Any failure, including a missing record,
    ''' is shown to the user as a message instead of being thrown.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdInsert As New OdbcCommand

        cmdInsert.Parameters.Clear()

        Try
            Try
                cmdInsert.Connection = cnnPGMKAIBS
                cmdInsert.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdInsert.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdInsert.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdInsert.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdInsert
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim cb As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                Dim DRVOR As String = ""
                ' Requires the record that L_HOLE_VG creates; with no row this throws and goes to
                ' the message below.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                Dim DR11 As DataRow = dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(DRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(DRVOR, "MERKER_MAX", "F")
                End If

                ' A minimized window's Location and size do not describe its normal state, so
                ' RestoreBounds is stored instead.
                If Me.WindowState = FormWindowState.Minimized Then
                    PutItemID(DRVOR, "X_POS", Me.RestoreBounds.X)
                    PutItemID(DRVOR, "Y_POS", Me.RestoreBounds.Y)
                    PutItemID(DRVOR, "ME_X", Me.RestoreBounds.Width)
                    PutItemID(DRVOR, "ME_Y", Me.RestoreBounds.Height)
                Else
                    PutItemID(DRVOR, "X_POS", Me.Location.X)
                    PutItemID(DRVOR, "Y_POS", Me.Location.Y)
                    PutItemID(DRVOR, "ME_X", Me.Width)
                    PutItemID(DRVOR, "ME_Y", Me.Height)
                End If

                Dim SplitterD As Integer = 0

                SplitterD = SPLITTER_VER.SplitterDistance

                PutItemID(DRVOR, "SPLITTER_VER", SplitterD)

                If tsm_SCHRIST.Checked Then
                    PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked Then
                    PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(DRVOR, "tsm_TT", "F")
                End If

                DR11.Item("DRVOR") = DRVOR
                DR11.Item("PROGRAMM") = Me.Name
                DR11.Item("BENUTZER") = AppVar.BENUTZER

                ' Only this one row is written back, through the commands built above.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                ' ASKText is rebuilt from scratch with the text under T0, "OK" under B0 and every
                ' other key blank before ASK shows it.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
                Call ASK()
            End Try

        Finally
            If Not cmdInsert Is Nothing Then
                cmdInsert.Dispose()
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Flashes F7, saves the layout and then closes both connections. L_SETZE_VG runs first because
    ''' it reads the window and its controls and queries through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABEA111_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Funktionstasten
        F7.BackColor = F7Farbe
        Me.Refresh()
        ' The short pause after Refresh keeps the pressed colour visible before it is reset.
        System.Threading.Thread.Sleep(100)
        ' Funktionstasten
        F7.BackColor = F7_FARBE_H

        Call L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABEA111_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABEA111_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' Runs its body only once: the first paint clears StartMerker and puts the cursor into
    ''' EPAUF_KA1.
    ''' </summary>
    Private Sub KABEA111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If Not StartMerker Then Exit Sub
        StartMerker = False

        EPAUF_KA1.Focus()

    End Sub

    ''' <summary>
    ''' AppVar and AppFarbe are created before InitializeComponent, so they exist before any form
    ''' event that uses them.
    ''' </summary>
    Public Sub New()
        Me_Text = "EP Aufteilung [04.04.2020]"

        AppVar = New AppVariable
        AppFarbe = New AppFarben

        InitializeComponent()

    End Sub


#Region " Beginn Dateitabellen füllen "
    ' ---------------------------------------------------------------------------
    '   Füllen der verschiedenen Dataadapter und Datatables
    ' ---------------------------------------------------------------------------
    '  Verbindung zur Datenbank 
    '
    '  cnnPGMDBIBS
    '  cnnPGMKAIBS
    '
    ' ---------------------------------------------------------------------------
    ' Vorgaben
    ' ---------------------------------------------------------------------------

    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Every query in this class runs on this connection; the other one is only closed here.
    ''' </summary>
    Private cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG, each of which refills it before reading the first row.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter               'eigner Dataadapter
    Private dtKAVOR As New DataTable                          'tempäre Datatable

    Private daKASAZA As New OdbcDataAdapter
    Private dtKASAZA As New DataTable
    Private anz_kasaza As Integer = 0

    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable

    ' ---------------------------------------------------------------------------
    ' Project
    ' ---------------------------------------------------------------------------
    Private daKABPRO As New OdbcDataAdapter               'eigner Dataadapter
    Private dtKABPRO As New DataTable                          'tempäre Datatable

    Private cbKABPRO As New OdbcCommandBuilder

    '------------------------------

    ' ---------------------------------------------------------------------------
    ' Project Notizen
    ' ---------------------------------------------------------------------------

    Private daKABPRN As New OdbcDataAdapter               'eigner Dataadapter
    Private dtKABPRN As New DataTable                          'tempäre Datatable

    Private cbKABPRN As New OdbcCommandBuilder

    '----------------------------

    Private daKABPRZ As New OdbcDataAdapter               'eigner Dataadapter
    Private dtKABPRZ As New DataTable                          'tempäre Datatable
    ' Project Personalzuordnung

    '----------------------------

    ' ---------------------------------------------------------------------------
    Private cbKABPRZ As New OdbcCommandBuilder
    ' ---------------------------------------------------------------------------

#End Region

#Region " Beginn öffentliche Deklarationen "
    Dim letztesFeld As Boolean = False

    Private P_TRE As Boolean = True

#End Region
#Region " Beginn private Deklarationen "
    ''' <summary>
    ''' True from construction until the first paint; while True, tsm_NORM_Click does nothing.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Int16 = 1
    Private nicht_da_pr As Boolean = True
    Private AKT_FELD As String = ""
    Private AKT_ZEILE As String = ""

    Private P_SORT As String = ""

    Private loe_projekt As String = ""

    Private nichts_machen As Boolean = False

    Private HITS As Integer = 0
    Private hits_ba As Integer = 0

    Private ADNR As Integer = 0

    ''' <summary>
    ''' Set from the stored settings by L_HOLE_VG and set to 0 by tsm_NORM_Click.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0
#End Region

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Shows the pressed colour for 100 ms and then closes the form, which raises FormClosed and
    ''' saves the layout.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        ' Funktionstasten
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        ' Funktionstasten
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the pressed colour, runs L_SPEICHERN, then restores the normal colour.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        ' Funktionstasten
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        L_SPEICHERN()

        ' Funktionstasten
        F8.BackColor = F8_FARBE_H

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 915 x 490 at the desktop origin with splitter distance 250 and a normal
    ''' window state, then saves this as the new layout.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0

        Me.Width = 915
        Me.Height = 490

        Dim SplitterD As Integer = 250

        SPLITTER_VER.SplitterDistance = SplitterD


        Me.WindowState = FormWindowState.Normal

        ' Setting the bounds after leaving the maximized or minimized state makes the size and
        ' position apply to the normal window.
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        Call L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Highlights the field, records it as the current field, and activates the first grid row
    ''' whose trimmed NUMMER equals the field's value.
    ''' </summary>
    Private Sub EPAUF_KA1_Enter(sender As Object, e As EventArgs) Handles EPAUF_KA1.Enter
        EPAUF_KA1.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA1.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart")
        Me.Refresh()

        AKT_FELD = "EPAUF_KA1"

        If EPAUF_KA1.Value = Nothing Then
        Else
            For Each R As UltraGridRow In KAANZ.Rows
                If iBSStr(R.Cells("NUMMER").Value).Trim = EPAUF_KA1.Value Then
                    R.Activated = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up keeps focus on this first field; Down and Enter move to EPAUF_KA2; the other listed keys
    ''' do nothing.
    ''' </summary>
    Private Sub EPAUF_KA1_KeyDown(sender As Object, e As KeyEventArgs) Handles EPAUF_KA1.KeyDown
        Select Case e.KeyValue

            Case 38 'Hoch
                EPAUF_KA1.Focus()
            Case 40 'Runter
                EPAUF_KA2.Focus()
            Case 39 'Rechts
            Case 37 'Links
            Case 34 'Page down
            Case 36 'Pos1
            Case 13 'Enter
                EPAUF_KA2.Focus()
            Case 127 ' Entf
                ' Acts like pressing F7, which closes the form.
                F7.PerformClick()
            Case 35 'End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the normal colours and checks the entered value against the grid. An empty value is
    ''' accepted; a value with a matching trimmed NUMMER activates that row; any other value shows a
    ''' message, clears the field and returns focus to it.
    ''' </summary>
    Private Sub EPAUF_KA1_Leave(sender As Object, e As EventArgs) Handles EPAUF_KA1.Leave

        EPAUF_KA1.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA1.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Try
            If (EPAUF_KA1.Value = Nothing) Or (EPAUF_KA1.Value = "") Then Exit Sub
        Catch ex As Exception
            EPAUF_KA1.Value = ""
            Exit Sub
        End Try

        For Each R As UltraGridRow In KAANZ.Rows
            If iBSStr(R.Cells("NUMMER").Value).Trim = EPAUF_KA1.Value Then
                R.Activated = True
                Exit Sub
            End If
        Next

        ' Example: entering "100" when no grid row has NUMMER "100" after trimming reaches this
        ' message.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_KA1.Value & "' ist nicht vorhanden")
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
        Call ASK()
        EPAUF_KA1.Value = Nothing
        EPAUF_KA1.Focus()

    End Sub

    ''' <summary>
    ''' Same as EPAUF_KA1_Enter for the second field: highlight, record it as the current field and
    ''' activate the matching grid row.
    ''' </summary>
    Private Sub EPAUF_KA2_Enter(sender As Object, e As EventArgs) Handles EPAUF_KA2.Enter
        EPAUF_KA2.Appearance.ForeColor = FARBE_AKT_V
        EPAUF_KA2.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenart")
        Me.Refresh()

        AKT_FELD = "EPAUF_KA2"

        If EPAUF_KA2.Value = Nothing Then
        Else
            For Each R As UltraGridRow In KAANZ.Rows
                If iBSStr(R.Cells("NUMMER").Value).Trim = EPAUF_KA2.Value Then
                    R.Activated = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Up returns to EPAUF_KA1, while Down and Enter move on to EPAUF_KA3.
    ''' </summary>
    Private Sub EPAUF_KA2_KeyDown(sender As Object, e As KeyEventArgs) Handles EPAUF_KA2.KeyDown
        Select Case e.KeyValue

            Case 38 'Hoch
                EPAUF_KA1.Focus()
            Case 40 'Runter
                EPAUF_KA3.Focus()
            Case 39 'Rechts
            Case 37 'Links
            Case 34 'Page down
            Case 36 'Pos1
            Case 13 'Enter
                EPAUF_KA3.Focus()
            Case 127 ' Entf
                F7.PerformClick()
            Case 35 'End
        End Select
    End Sub


End Class
