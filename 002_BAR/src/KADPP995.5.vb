' Event handlers for a form that shows check results in the PPANZ grid. Rows are marked through
' the Boolean cell MAR, either all at once with F2, by Space, by clicking a cell, or by clicking
' the MAR header. Menu and toolbar items start helper tools, reset the window layout and open the
' ANZINFO dialog, whose folder is read from the global KAVOR settings over cnnPGMKAIBS.
' StartMerker blocks layout and font handlers while it is True, DruckenAktiv changes what F7 does,
' and PrüfArt decides whether a cell click copies its KOM text into KAVOR_DATEN.
Imports GL
Imports GL.GLModule

Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Imports System.Net.Mail
Imports System.Threading

Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "995 Prüfprogramm [22.09.2023]"

    Private AppVar As AppVariable = New AppVariable()
    Private AppFarbe As AppFarben = New AppFarben()


    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' tsm_INFO_Click runs its KAVOR query on this connection.
    ''' </summary>
    Private cnnPGMKAIBS As New OdbcConnection
    Private daADPROTO As New OdbcDataAdapter
    Private dtADPROTO As New DataTable
    Private cbADPROTO As New OdbcCommandBuilder
    Private daADFAUSER As New OdbcDataAdapter
    Private dtADFAUSER As New DataTable
    Private daGLFIRMA As New OdbcDataAdapter
    Private dtGLFIRMA As New DataTable
    Private cbGLFIRMA As New OdbcCommandBuilder
    Private daGLZB As New OdbcDataAdapter
    Private dtGLZB As New DataTable
    Private cbGLZB As New OdbcCommandBuilder
    Private daGLSL_UST As New OdbcDataAdapter
    Private dtGLSL_UST As New DataTable
    Private cbGLSL_UST As New OdbcCommandBuilder
    ''' <summary>
    ''' tsm_INFO_Click fills dtKAVOR through this adapter with the row for PROGRAMM "GLOBAL" and
    ''' BENUTZER "ALLE".
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable
    Private cbKASFIT As New OdbcCommandBuilder
    Private daKASPOA As New OdbcDataAdapter
    Private dtKASPOA As New DataTable
    Private cbKASPOA As New OdbcCommandBuilder
    Private daKASBKR As New OdbcDataAdapter
    Private dtKASBKR As New DataTable
    Private cbKASBKR As New OdbcCommandBuilder
    Private daKASKAT As New OdbcDataAdapter
    Private dtKASKAT As New DataTable
    Private cbKASKAT As New OdbcCommandBuilder
    Private daKASKOA As New OdbcDataAdapter
    Private dtKASKOA As New DataTable
    Private cbKASKOA As New OdbcCommandBuilder
    Private daKASKOE As New OdbcDataAdapter
    Private dtKASKOE As New DataTable
    Private cbKASKOE As New OdbcCommandBuilder
    Private daKASPST As New OdbcDataAdapter
    Private dtKASPST As New DataTable
    Private cbKASPST As New OdbcCommandBuilder
    Private daKASSDA As New OdbcDataAdapter
    Private dtKASSDA As New DataTable
    Private cbKASSDA As New OdbcCommandBuilder
    Private daKASTEX As New OdbcDataAdapter
    Private dtKASTEX As New DataTable
    Private cbKASTEX As New OdbcCommandBuilder
    Private daKASULV As New OdbcDataAdapter
    Private dtKASULV As New DataTable
    Private cbKASULV As New OdbcCommandBuilder
    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Private daKABRKO As New OdbcDataAdapter
    Private dtKABRKO As New DataTable
    Private daKABBIE As New OdbcDataAdapter
    Private dtKABBIE As New DataTable
    Private daKABGOZ As New OdbcDataAdapter
    Private dtKABGOZ As New DataTable
    Private daKABKTR As New OdbcDataAdapter
    Private dtKABKTR As New DataTable
    Private daKABLIE As New OdbcDataAdapter
    Private dtKABLIE As New DataTable
    Private daKABPRI As New OdbcDataAdapter
    Private dtKABPRI As New DataTable
    Private daKABRAB As New OdbcDataAdapter
    Private dtKABRAB As New DataTable
    Private daKASGEW As New OdbcDataAdapter
    Private dtKASGEW As New DataTable
    Private cbKASGEW As New OdbcCommandBuilder
    Private daKASMAT As New OdbcDataAdapter
    Private dtKASMAT As New DataTable

    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow()
    Private AnzFeh As Integer = 0
    Private AnzGes As Integer = 0
    Private MEMA As String = ""
    ''' <summary>
    ''' Starts as True, so tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return at once while it
    ''' stays True.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100

    ''' <summary>
    ''' When this equals "KAVOR", PPANZ_ClickCell copies the clicked row's KOM cell into
    ''' KAVOR_DATEN.
    ''' </summary>
    Private PrüfArt As String = ""
    ''' <summary>
    ''' While True, the first F7 press only clears this flag and leaves the form open.
    ''' </summary>
    Private DruckenAktiv As Boolean = False
    Private RKAVOR_DATEN As String = ""

    Private dtXR As DataTable = New DataTable
    Private drXR As DataRow = dtXR.NewRow()

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Events"

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' Starts the Windows calculator without waiting for it, so the form stays usable.
        Dim calculatorProcess As Process = System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Dim editorProcess As Process = System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Refresh repaints the pressed colour before Sleep blocks the UI thread for 100 ms, so the
        ' button visibly flashes before its normal colour returns.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If DruckenAktiv Then
            DruckenAktiv = False

        Else
            Me.Close()
        End If
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        ' The caption doubles as the toggle state, so the button captions set elsewhere must match
        ' these exact strings or the toggle stops switching.
        If F2.Text = "F2: Alle Markieren" Then
            For Each PPANZ_secrow As UltraGridRow In PPANZ.Rows
                PPANZ_secrow.Cells("MAR").Value = True
            Next
            F2.Text = "F2: Alle Demarkieren"
        Else
            For Each PPANZ_secrow As UltraGridRow In PPANZ.Rows
                PPANZ_secrow.Cells("MAR").Value = False
            Next
            F2.Text = "F2: Alle Markieren"
        End If

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        ' Puts the window at the desktop's top-left corner at 1100 x 800 with the splitter at 630.
        ' WindowState is set to Normal first, so a maximized window is restored before the new
        ' bounds are applied.
        X_POS = 0 : Y_POS = 0
        Me.Width = 1100 : Me.Height = 800
        SPLITTER_VER.SplitterDistance = 630
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Opens the Options menu again, because clicking an item closes it and the user may want
        ' to change more settings.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim cmdDB As OdbcCommand = New OdbcCommand

        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' ODBC binds ? placeholders by position, so the two parameters must be added in this
            ' order; their names are not used for binding.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdDB.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdDB
            ' Clearing first keeps rows from an earlier click from piling up in dtKAVOR.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            Dim MEMA_DRVOR As String = ""

            ' Without the global settings row, a one-line message with a single OK button is shown
            ' and the method returns before any dialog is created.
            If dtKAVOR.Rows.Count = 0 Then
                ' The message is built as keyed items in ASKText: T0 to T5 are text lines and B0
                ' to B5 are buttons, and only T0 and B0 are filled here. DollarStatus is reset to
                ' 0 before ASK runs.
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
                ' Only the first row's DRVOR is read, so any further matching rows are ignored.
                MEMA_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' The INFO entry of DRVOR is trimmed and a subfolder is appended, so an entry "X:\Info
            ' " becomes "X:\Info\995 Prüfprogramme".
            PROGRAMM_INFO = iBSStr(GetItemID(MEMA_DRVOR, "INFO")).Trim + "\995 Prüfprogramme"

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the early Exit Sub and when an exception occurs, so the command
            ' is disposed on every path.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        'Dialog starten
        Dim frm As Form = New ANZINFO
        ' As an owned form, ANZINFO stays in front of this form and is minimized and closed
        ' together with it.
        Me.AddOwnedForm(frm)
        frm.ShowInTaskbar = True
        frm.Text = Me.Text

        ' If the query fails, the error is reported and ANZINFO does not open.
        Try
            ' Errors from showing the dialog are reported the same way as query errors and are not
            ' passed to the caller.
            frm.Show()
            frm.Activate()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        ' The work is done entirely by KAS111.
        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        ' L_SCHRIST runs only after startup, when the user changes the check state, and the menu
        ' is then opened again.
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub PPANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PPANZ.KeyDown
        Select Case e.KeyValue
            ' Space flips MAR and moves to the cell below, so the user can mark rows one after
            ' another from the keyboard. Handled stops the grid from processing the key itself.
            Case 32 'SPACE
                ' With no active row, the key is ignored and left to the grid.
                If PPANZ.ActiveRow Is Nothing Then Exit Select
                If PPANZ.ActiveRow.Cells("MAR").Value = True Then
                    PPANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    PPANZ.ActiveRow.Cells("MAR").Value = True
                End If
                PPANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
        End Select
    End Sub

    Private Sub PPANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles PPANZ.ClickCell
        ' Along with MAR, the row's selection and colour are updated: marked rows turn Aqua,
        ' unmarked rows get POANZ_FARBE_H1. Any exception here is swallowed.
        Try
            If PPANZ.ActiveRow.Cells("MAR").Value = True Then
                PPANZ.ActiveRow.Cells("MAR").Value = False
                PPANZ.ActiveRow.Selected = False
                PPANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
            Else
                PPANZ.ActiveRow.Cells("MAR").Value = True
                PPANZ.ActiveRow.Selected = True
                PPANZ.ActiveRow.Appearance.BackColor = Color.Aqua
            End If
        Catch ex As Exception

        End Try
        If PrüfArt = "KAVOR" Then
            KAVOR_DATEN.Value = PPANZ.ActiveRow.Cells("KOM").Value
        End If

    End Sub

    Private Sub PPANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles PPANZ.BeforeSortChange
        Try

            ' Only the top band reacts, so sorting in child bands is left to the grid.
            If e.Band.Index > 0 Then Exit Sub

            Dim ug As UltraGrid = sender
            If e.SortedColumns.Count > 0 Then 'Nur Sortieren, wenn auf die Spaltenüberschrift geklickt wurde.
                Dim letztespalte As String = ""

                ' Clicking the MAR header inverts every row's mark rather than setting all rows to
                ' one value. e.Cancel is not set, so the grid still applies the sort afterwards.
                If e.SortedColumns(0).Key.ToUpper = "MAR" Then
                    For Each row As UltraGridRow In PPANZ.Rows
                        If row.Cells("MAR").Value = True Then
                            row.Cells("MAR").Value = False
                        Else
                            row.Cells("MAR").Value = True
                        End If
                    Next
                End If



            End If

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown, so the grid event itself
            ' never fails.
            Dim st As StackTrace = New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub


#End Region

End Class
