' Partial form class for copying a project: it holds ODBC adapters and DataTables for the source
' and target tables, along with their Boolean "_fehlt" flags and UI state fields. On its first
' paint the form puts the global project number into the target field H_ZIEL. When the form
' closes, L_SETZE_VG writes the window geometry and checkbox states back to this user's KAVOR row,
' and only then are the form and both connections released. F7 either cancels a running copy or
' closes the form with DollarStatus set to -1.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports GL

Partial Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Kopieren Projekt [26.10.2021]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Two separate ODBC connections are kept; the preference table KAVOR is read and written over
    ''' cnnPGMKAIBS, and both connections are closed in FormClosed.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' daKAVOR and dtKAVOR hold the one preference row for this form and the current user, which is
    ''' filled and written back by L_SETZE_VG.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter                ' VORGABEN
    Private dtKAVOR As New DataTable                      ' VORGABEN
    Private daKASFIT As New OdbcDataAdapter                ' VORGABEN
    Private dtKASFIT As New DataTable                      ' VORGABEN
    Private daKABPRO As New OdbcDataAdapter                ' VORGABEN
    Private dtKABPRO As New DataTable                      ' VORGABEN
    Private daKABPRA As New OdbcDataAdapter                ' VORGABEN
    Private dtKABPRA As New DataTable                      ' VORGABEN
    Private dtKABKOA As New DataTable
    Private dtKABKOE As New DataTable
    Private daKABKOE As New OdbcDataAdapter
    Private kabkoe_fehlt As Boolean = False
    Private dtKABKTR As New DataTable
    Private daKABKTR As New OdbcDataAdapter
    Private kabktr_fehlt As Boolean = False
    Private daKABPOA As New OdbcDataAdapter                ' VORGABEN
    Private dtKABPOA As New DataTable                      ' VORGABEN
    Private kabpoa_fehlt As Boolean = False
    Private daKABPRN As New OdbcDataAdapter                ' VORGABEN
    Private dtKABPRN As New DataTable                      ' VORGABEN
    Private kabprn_fehlt As Boolean = False
    Private daKABPRZ As New OdbcDataAdapter                ' VORGABEN
    Private dtKABPRZ As New DataTable                      ' VORGABEN
    Private kabprz_fehlt As Boolean = False
    Private daKABULV As New OdbcDataAdapter                ' VORGABEN
    Private dtKABULV As New DataTable                      ' VORGABEN
    Private kabulv_fehlt As Boolean = False
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable   ' Originaltabelle
    Private daOKABPOS As New OdbcDataAdapter
    Private dtOKABPOS As New DataTable    ' Ziel-Klonetabelle
    Private daKABPON As New OdbcDataAdapter
    Private dtKABPON As New DataTable            ' Ziel-Referenz-Tabelle
    Private kabpon_fehlt As Boolean = False
    Private daKABPOT As New OdbcDataAdapter
    Private dtKABPOT As New DataTable            ' Referenz-Tabelle alt: Muss schon sein, da Anhaengen
    Private kabpot_fehlt As Boolean = False
    Private daKABPOV As New OdbcDataAdapter
    Private dtKABPOV As New DataTable            ' Referenz-Tabelle neu: Muss schon sein, da Anhaengen
    Private kabpov_fehlt As Boolean = False

    Private daKABTL As New OdbcDataAdapter
    Private dtKABTL As New DataTable
    Private daKABEKT As New OdbcDataAdapter
    Private dtKABEKT As New DataTable

    Private daKABMEK As New OdbcDataAdapter
    Private dtKABMEK As New DataTable    ' Originaltabelle
    Private kabmek_fehlt As Boolean = False
    Private daKABMET As New OdbcDataAdapter
    Private dtKABMET As New DataTable    ' Originaltabelle
    Private kabmet_fehlt As Boolean = False
    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As New DataTable    ' Originaltabelle
    Private kabmed_fehlt As Boolean = False
    Private daKABME4 As New OdbcDataAdapter
    Private dtKABME4 As New DataTable    ' Originaltabelle
    Private kabme4_fehlt As Boolean = False

    Private daKABKTM As New OdbcDataAdapter
    Private dtKABKTM As New DataTable    ' Originaltabelle
    Private kabktm_fehlt As Boolean = False

    Private daKABAUS As New OdbcDataAdapter
    Private dtKABAUS As New DataTable    ' Originaltabelle
    Private kabaus_fehlt As Boolean = False
    Private daKABGOZ As New OdbcDataAdapter
    Private dtKABGOZ As New DataTable    ' Originaltabelle
    Private kabgoz_fehlt As Boolean = False
    Private daKABBIE As New OdbcDataAdapter
    Private dtKABBIE As New DataTable    ' Originaltabelle
    Private kabbie_fehlt As Boolean = False

    Private dtPO As New DataTable
    Private drPO As DataRow = dtPO.NewRow()

    Private LEPO As String = ""
    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' Starts True so the one-time setup in the Paint handler runs only on the first paint; later
    ''' repaints leave H_ZIEL alone.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private Ziel_Vorhanden As Boolean = False
    Private PosVon As String = ""
    Private PosBis As String = ""
    Private AnzahlPositionen As Integer = 0
    ''' <summary>
    ''' While True, F7 only clears this flag and returns, so pressing F7 during a copy stops the
    ''' copy instead of closing the form.
    ''' </summary>
    Private KopierenAktiv As Boolean = False
    ''' <summary>
    ''' Saves the user's form settings by loading the KAVOR row for this form name and user and
    ''' updating keyed entries in its DRVOR string. The row must already exist: with no row, Rows(0)
    ''' throws, and the catch branch shows the error dialog instead of inserting a row.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim com_MDB As New OdbcCommand
        com_MDB.Parameters.Clear()
        Try

            ' Lesen Benutzergrid
            com_MDB.Connection = cnnPGMKAIBS
            com_MDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC uses positional "?" markers, so the parameters must be added in the same order
            ' as in the SQL text: PROGRAMM first, then BENUTZER.
            com_MDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            com_MDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            com_MDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = com_MDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb1 As OdbcCommandBuilder
            ' The command builder derives the INSERT, UPDATE and DELETE statements from the SELECT
            ' above; passing True makes it use column names for the parameter names. Generating
            ' UPDATE and DELETE needs key information for KAVOR.
            cb1 = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb1.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb1.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb1.GetDeleteCommand(True)
            Dim STRVOR = ""
            ' DRVOR is one string that holds all settings as keyed items. Each PutItemID call
            ' below is given this string plus a key and a value, and the result is stored back
            ' into the row at the end.
            STRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Boolean states are stored as "T" or "F"; for example, a maximized window writes
                ' MERKER_MAX = "T".
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(STRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(STRVOR, "MERKER_MAX", "F")
                End If

                ' Position and size are stored as the integer pixel values of the current
                ' Location, Width and Height.
                PutItemID(STRVOR, "X_POS", Me.Location.X)
                PutItemID(STRVOR, "Y_POS", Me.Location.Y)
                PutItemID(STRVOR, "ME_X", Me.Width)
                PutItemID(STRVOR, "ME_Y", Me.Height)
                If CB_KAL.Checked = True Then
                    PutItemID(STRVOR, "CB_KAL", "T")
                Else
                    PutItemID(STRVOR, "CB_KAL", "F")
                End If

                If CB_MAS.Checked = True Then
                    PutItemID(STRVOR, "CB_MAS", "T")
                Else
                    PutItemID(STRVOR, "CB_MAS", "F")
                End If

                If CB_AUS.Checked = True Then
                    PutItemID(STRVOR, "CB_AUS", "T")
                Else
                    PutItemID(STRVOR, "CB_AUS", "F")
                End If

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(STRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(STRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked = True Then
                    PutItemID(STRVOR, "tsm_TT", "T")
                Else
                    PutItemID(STRVOR, "tsm_TT", "F")
                End If
                If CB_EP0.Checked = True Then
                    PutItemID(STRVOR, "CB_EP0", "T")
                Else
                    PutItemID(STRVOR, "CB_EP0", "F")
                End If

                ' Only DRVOR actually changes; PROGRAMM and BENUTZER are set to the same values
                ' that were used in the SELECT.
                .Item("DRVOR") = STRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With

            ' The modified row makes Update run the generated UPDATE command against KAVOR.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Builds the dialog text for ASK: lines T0 to T5, button captions B0 to B5 (here only
            ' "OK"), and BI set to "F". DollarStatus is reset to 0 before ASK is called, and the
            ' exception is then passed to Fehlermeldung together with the current stack trace.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Benutzervorgaben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Programm: " & Me.Name)
            PutItemID(ASKText, "T3", "Benutzer: " & AppVar.BENUTZER)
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
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not com_MDB Is Nothing Then com_MDB.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The order of steps matters: L_SETZE_VG needs cnnPGMKAIBS still open, so the preferences are
    ''' saved before the form is disposed and the connections are closed.
    ''' </summary>
    Private Sub KABKO111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        ' The 100 ms sleep blocks the UI thread so the F7Farbe flash painted by Refresh stays
        ' visible before the button returns to F7_FARBE_H.
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
    Private Sub KABKO111_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub
    Private Sub KABKO111_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub
    ''' <summary>
    ''' Puts focus on the target project field once the form is first shown.
    ''' </summary>
    Private Sub XXX_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_ZIEL.Focus()
    End Sub
    Private Sub KABKO111_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker Then
            StartMerker = False
            ' The project number comes from BAR_Global.PROJEKT_NR, so the target field starts out
            ' with the current project.
            H_ZIEL.Value = BAR_Global.PROJEKT_NR

            H_ZIEL.Focus()
        End If

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' Starts the Windows calculator as a separate process; the form does not wait for it.
        Diagnostics.Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Diagnostics.Process.Start("notepad.exe")
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' F2 only moves the focus to OZANZ.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Uses the same button flash as FormClosed. If a copy is running, F7 only cancels it;
    ''' otherwise DollarStatus = -1 tells the caller the form was left with F7, and Close then
    ''' triggers FormClosed, which saves the preferences.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        If KopierenAktiv Then
            KopierenAktiv = False
            Return
        End If
        DollarStatus = -1
        Close()
    End Sub


End Class
