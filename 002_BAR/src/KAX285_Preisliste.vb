' Shows a grid (EXANZ) in a form whose F8 action exports the grid to an .xls file with the
' Infragistics grid exporter and then opens that file in excel.exe, while F7 or Escape closes the
' form. Key presses are routed to the same button click handlers that mouse clicks use, so both
' paths run the same code. The form holds two ODBC connections, which it closes when it is closed,
' and it reads the KAVOR settings table to find the folder for its INFO window. StartMerker stays
' true until the first Paint and blocks option handlers while the form is starting.
Option Explicit On

Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Public Class KAX285
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Globals"
    Private Me_Text As String = "285 Preisspiegel [Excel][05.04.2023]", AppVar As New AppVariable()
    Private AppFarbe As New AppFarben
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private x_pos As Integer = 0, y_pos As Integer = 0
    ''' <summary>
    ''' The adapter and table are reused by each INFO query; the adapter's SelectCommand is replaced
    ''' on every call.
    ''' </summary>
    Private daKAVOR As New Odbc.OdbcDataAdapter, dtKAVOR As New DataTable
    Private StartMerker As Boolean = True
    ''' <summary>
    ''' Holds the rows bound to the grid EXANZ; tsm_ZEINUM rebinds the grid to this table.
    ''' </summary>
    Private dtEX As New DataTable
    Public LV_VA As String = ""
    Private Überschr As String = "", EP_Eigen As String = "", Bieter_01 As String = "",
            Bieter_02 As String = "", Bieter_03 As String = "", Bieter_04 As String = "", Bieter_05 As String = "",
            EPOrg As Decimal = 0.0
    Private BieNr As Integer = 0
    Private KeineEvents As Boolean = False
#End Region

    ''' <summary>
    ''' Applies a bold 8-point font to the form's direct child controls when the SCHRIST setting is
    ''' "Bold" or the menu option is checked. A regular font is applied only when the setting is
    ''' "Regular" and the option is unchecked. Any other setting leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each ctl As Control In Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ctl As Control In Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears StartMerker on the first paint only, and later paints exit at once. Until then,
    ''' tsm_SCHRIST_CheckedChanged ignores changes, so a check state set during loading neither
    ''' reapplies fonts nor opens the options menu.
    ''' </summary>
    Private Sub KAX285_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If StartMerker Then
            StartMerker = False
        Else
            Exit Sub
        End If
    End Sub

    Private Sub KAX285_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Formularauflösung
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Flashes F7 as a click does and calls L_SETZE_VG. It then closes both ODBC connections and,
    ''' when shown modeless, reports the end to AppVar.MENU through PGMEnde with the form's name.
    ''' Any exception in this cleanup is caught and ignored.
    ''' </summary>
    Private Sub KAX285_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

        F7.BackColor = F7Farbe : Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()

        Try
            ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
            If Not Me.Modal Then Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
            If Me.Modal = True Then
                Exit Sub
            Else
                If AppVar.MENU Is Nothing Then
                Else
                    AppVar.MENU.PGMEnde(MyBase.Name)
                End If
            End If
        Catch Ex As Exception
        End Try
    End Sub

    Public Sub New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' F7 and Escape both go to the close button, and F8 goes to the export. Returning True keeps
    ''' the key from reaching the focused control, and every other key, Control included, goes to
    ''' the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
            'Control Keydown Sperre
        Else
            If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                F7.Focus()
                F7.PerformClick()
                Return True
            End If
            If keyData = Keys.F8 Then
                F8.Focus()
                F8.PerformClick()
                Return True
            End If
            If keyData = Keys.End Then
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then
            ' Only an Enter whose message LParam equals this exact value is turned into a Tab that
            ' moves focus. Any other Enter is handled normally.
            If CType(msg.LParam, Integer) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        ' Sets the pressed colour, forces a repaint, holds it for 100 ms and then restores it.
        ' Without Refresh the colour would never be drawn, because Sleep blocks the UI thread.
        F7.BackColor = F7Farbe : Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe : Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        'Löschen der alten Exportdatei
        Dim STRDA As String = VerbindungsOffizier & ".xls"
        ' The target is VerbindungsOffizier plus ".xls", and an existing file is deleted first. If
        ' the delete throws, a one-button message is shown and the export is still attempted, so
        ' Export may then fail and report its own error.
        Try
            If System.IO.File.Exists(STRDA) Then
                System.IO.File.Delete(STRDA)
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & STRDA & "'kann nicht geöffnet werden!")
            PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            '[ Vorlage ]  F+  =   MsgBoxResult.Ok   ,  F-  =  MsgBoxResult.Cancel
            ASK()
        End Try

        'Jetzt erst Starten
        Try
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & STRDA & "]")

            Me.Refresh()
            ' The export must finish before Excel starts so that Excel opens the complete file.
            ' Errors from the export or the Excel start are reported, and the form closes either
            ' way.
            UltraGridExcelExporter.Export(Me.EXANZ, STRDA)
            System.Diagnostics.Process.Start("excel.exe", STRDA)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(CType(ex, System.Exception), True)
            Dim MyErg As New Fehlermeldung(st, ex, False)
        End Try

        ' DollarStatus is reset to 0 here, as it is before each ASK call.
        DollarStatus = 0
        Me.Close()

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

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        'Neu 05.04.2023: INFO

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            'Suchen des Info Verzeichnizes
            'Einlesen der Variablen
            cmdDB.Connection = cnnPGMKAIBS
            ' Reads the settings rows keyed by the fixed values GLOBAL and ALLE. The "?" markers
            ' are positional ODBC parameters, so they bind in the order they are added.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? " &
                            "and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB

            'dtKAVOR Teilen
            dtKAVOR.Clear()
            ' dtKAVOR is a form field, so it is cleared first; otherwise rows from an earlier INFO
            ' click would pile up and Rows(0) might not come from this query.
            daKAVOR.Fill(dtKAVOR)
            Dim dsVOR As String = ""

            ' OrElse prevents Rows(0) from being read on an empty table. A blank DRVOR gives the
            ' same message, and the INFO window does not open.
            If dtKAVOR.Rows.Count = 0 OrElse iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim = "" Then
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
                '[ Vorlage ]  F+  =   MsgBoxResult.Ok   ,  F-  =  MsgBoxResult.Cancel
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            ' Only the first row is read. The INFO entry from DRVOR, trimmed, gets the form name
            ' appended, for example "D:\Info" becomes "D:\Info\285 Preisspiegel [Excel]". If the
            ' query throws, the error is reported and the info window does not open.
            dsVOR = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = iBSStr(GetItemID(dsVOR, "INFO")).Trim & "\285 Preisspiegel [Excel]"

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(CType(ex, System.Exception), True)
            Dim MyErg As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Runs on both the normal path and the error exit, so the command is disposed either
            ' way.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        'Anzeige

        Dim NEW_ANZINFO As New ANZINFO
        ' As an owned form, the INFO window stays in front of this form and closes with it. It
        ' opens modeless with the same caption and its own taskbar entry.
        Me.AddOwnedForm(NEW_ANZINFO)

        NEW_ANZINFO.ShowInTaskbar = True
        NEW_ANZINFO.Text = Me.Text

        Try
            NEW_ANZINFO.Show()
            NEW_ANZINFO.Activate()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(CType(ex, System.Exception), True)
            Dim MyErg As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try


    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Leaves any maximized or minimized state and sets a fixed window of 1110 by 780 at the
        ' top-left corner of the desktop.
        x_pos = 0 : y_pos = 0 : Me.Width = 1110 : Me.Height = 780 : Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker Then Exit Sub

        L_SCHRIST()
        ' Reopens the options drop-down, which closes on the click, so it stays visible after the
        ' change.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click

        If tsm_CENTER.Checked = True Then
            ' Centres the form only when the option is checked, using the primary screen's working
            ' area. For example, a working area 1040 high with a form 780 high gives Top = 130,
            ' and a width of 1920 with 1110 gives Left = 405.
            Me.Top = CInt((My.Computer.Screen.WorkingArea.Height - Me.Height) / 2)  ' --> Bildschirmhöhe - Fensterhöhe / 2
            Me.Left = CInt((My.Computer.Screen.WorkingArea.Width - Me.Width) / 2)  ' --> Bildschirmbreite - Fensterbreite / 2
        End If

    End Sub

    Private Sub tsm_ZEINUM_Click(sender As Object, e As EventArgs) Handles tsm_ZEINUM.Click

        ' Setting DataSource to Nothing and then back to dtEX makes EXANZ rebind, rebuilding its
        ' rows and columns from dtEX.
        tsm_OPTIONEN.ShowDropDown() : EXANZ.DataSource = Nothing : EXANZ.DataSource = dtEX

    End Sub

    Private Sub tsm_SYNC_Click(sender As Object, e As EventArgs) Handles tsm_SYNC.Click

        ' Only reopens the options drop-down; the click itself changes nothing else here.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private _FTAfett As Font

    ''' <summary>
    ''' The font is created on first use from FTAfx at 8 points bold and then reused, so repeated
    ''' hovering over F7 or F8 does not allocate a new Font each time.
    ''' </summary>
    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        ' Hovering also gives the button keyboard focus.
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        ' Restores the shared FTAf0 font in place of the cached bold one, which stays alive for
        ' the next hover.
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        ' Same as F7: hovering gives F8 keyboard focus and the cached bold font.
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        ' Same as F7: the shared FTAf0 font replaces the cached bold one.
        F8.Font = FTAf0

    End Sub

End Class
