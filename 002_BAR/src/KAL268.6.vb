' Event handlers and data loading for the form KAL268. Menu items open helper dialogs, either
' modally with the form disabled until they close, or, for the INFO item, as an owned non-modal
' window after an info folder path is read from the KAVOR settings table. Five output checkboxes
' behave as a group in which exactly one stays checked, and CB_BA is tied to the PDF choice and a
' non-empty BAUAKTE. Enter, Leave and KeyDown handlers highlight the focused field, show a hint in
' the status bar and move focus along a fixed chain of fields with Up, Down and Enter. L_HOLE_EKT
' reads the KABEKT rows of the current firm and project, keeps those whose KA lookup yields KAART
' "B", adds each row's KABPOS text through L_OZ_LESEN, and binds the result to the EKANZ grid.
Option Strict On

Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Microsoft.VisualBasic.CallType
Imports CYLARIA.ENTW.iBS
Imports System
Imports GL

Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens QUICKY modally, passing the form name and a two-line caption. After the dialog closes,
    ''' focus goes to F8 when FolgeProgramm is empty; otherwise F7 is clicked.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        Dim QUICKY As New QUICKY

        QUICKY.QUICKY_NAM = Me.Name
        ' vbCrLf splits the caption into the program number on the first line and the title on the
        ' second.
        QUICKY.QUICKY_BEZ = "268" & vbCrLf & "Nachunternehmerleistungen"
        QUICKY.ShowInTaskbar = False

        Try

            ' Disabling the form blocks input to it while the dialog runs. The Finally block
            ' re-enables it on both the normal path and the error path.
            Me.Enabled = False

            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            QUICKY.Dispose()

        Catch exp As Exception

            ' StackTrace(exp, True) captures file and line details, which are handed to
            ' Fehlermeldung together with the exception.
            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

            ' The Finally block still runs after this Exit Sub, but the focus step after the Try
            ' is skipped.
            Exit Sub

        Finally

            Me.Enabled = True

        End Try

        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub
    ''' <summary>
    ''' Builds PROGRAMM_INFO from the global settings row and then shows ANZINFO. If the settings
    ''' row is missing, a message is shown and no window opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim cmdKAVOR As New Odbc.OdbcCommand
        Dim drVOR As String = ""

        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' order PROGRAMM, BENUTZER. Their names are not used for matching.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            ' Fill appends rows, so the table is cleared first to keep rows from an earlier call
            ' out of Rows(0).
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is rebuilt from keyed items. Only T0 (the message) and B0 ("OK") carry
                ' text, so the prompt shows one line and one button. DollarStatus is reset before
                ' ASK.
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

                ' Only the first matching settings row is used. DRVOR holds keyed items, from
                ' which GetItemID takes the INFO entry.
                drVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))

                ' The INFO value is trimmed and a fixed subfolder is appended. For example,
                ' "D:\INFO " becomes "D:\INFO\268 Nachunternehmerleistungen".
                PROGRAMM_INFO = iBSStr(GetItemID(drVOR, "INFO")).Trim & "\268 Nachunternehmerleistungen"

            End If

        Catch exp As Exception

            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

            Exit Sub

        Finally

            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If

        End Try

        ' This point is reached only when PROGRAMM_INFO was set above, because every failure path
        ' exits earlier.
        Dim ANZINFO As New ANZINFO

        ' As an owned form, ANZINFO stays in front of KAL268 and is minimized and closed together
        ' with it. Show is non-modal, so KAL268 stays usable.
        Me.AddOwnedForm(ANZINFO)

        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text

        Try

            ANZINFO.Show()
            ANZINFO.Activate()

        Catch exp As Exception

            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

            Exit Sub

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' With AutoCheck, Checked is already toggled when Click fires. An unchecked result is
    ''' reverted, so clicking the selected box cannot clear it. Otherwise the other four boxes are
    ''' cleared, which makes the five boxes act like radio buttons.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Without a BAUAKTE, CB_BA is left in whatever enabled state it had.
            If BAUAKTE = "" Then
                Exit Sub
            End If
            ' On this path CB_PDF is checked, so CB_BA becomes enabled. CB_BA is the only option
            ' that offers a choice while PDF output is selected.
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same grouping as CB_PDF. Preview output disables CB_BA, but only when a BAUAKTE is set.
    ''' </summary>
    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            If BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same grouping. Direct printing disables CB_BA regardless of BAUAKTE.
    ''' </summary>
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same grouping as CB_DRD. CB_BA is always disabled.
    ''' </summary>
    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same grouping as CB_DRD. CB_BA is always disabled.
    ''' </summary>
    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Each Enter and Leave pair swaps between the active colours (FARBE_AKT_*) and the display
    ''' colours (FARBE_ANZ_*) and sets or clears the status hint.
    ''' </summary>
    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        H_DATUM.Appearance.ForeColor = FARBE_AKT_V
        H_DATUM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckdatum.")
        ' Refresh repaints the form at once, so the new colours and status text show before
        ' further input.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The focus chain starts here. Up stays on H_DATUM as the first field, Down and Enter move to
    ''' CB_NU, and the other listed keys are deliberately left without action.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                CB_NU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_NU.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.Appearance.ForeColor = FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub CB_NU_Enter(sender As Object, e As EventArgs) Handles CB_NU.Enter
        iBS_SetStatusText("Aktiviert: Die Namen der NU werden gedruckt!")
        Me.Refresh()
        CB_NU.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_NU_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                CB_GP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_GP.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_NU_Leave(sender As Object, e As EventArgs) Handles CB_NU.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        ' ARGB (255, 240, 240, 240) is an opaque light grey, restoring the box after the
        ' FARBE_AKT_H highlight. The Byte casts do not change the values.
        CB_NU.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_GP_Enter(sender As Object, e As EventArgs) Handles CB_GP.Enter
        iBS_SetStatusText("Aktiviert: Der Gesamtpreis der NU Leistung wird berechnet und kann gedruckt werden!")
        Me.Refresh()
        CB_GP.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_GP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_GP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_NU.Focus()
            Case Keys.Down
                CB_AUS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_AUS.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_GP_Leave(sender As Object, e As EventArgs) Handles CB_GP.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_GP.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_AUS_Enter(sender As Object, e As EventArgs) Handles CB_AUS.Enter
        iBS_SetStatusText("Aktiviert: Alle [NU] EKT's deren Bezeichnung mit '#' beginnt, werden nicht gedruckt!")
        Me.Refresh()
        CB_AUS.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_AUS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AUS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_GP.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_AUS_Leave(sender As Object, e As EventArgs) Handles CB_AUS.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_AUS.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub BAGRENZ_Enter(sender As Object, e As EventArgs) Handles BAGRENZ.Enter
        BAGRENZ.ForeColor = FARBE_AKT_V
        BAGRENZ.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ein Ausdruck erfolgt nur, wenn der Gesamtpreis größer dieser Bagatellgrenze ist!")
    End Sub
    ''' <summary>
    ''' Up returns to CB_AUS, while Down and Enter skip ahead to CB_PDF, the same target CB_AUS
    ''' uses.
    ''' </summary>
    Private Sub BAGRENZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BAGRENZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_AUS.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub BAGRENZ_Leave(sender As Object, e As EventArgs) Handles BAGRENZ.Leave
        BAGRENZ.Appearance.ForeColor = FARBE_ANZ_V
        BAGRENZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' The value is normalised on leave. A value of zero is shown as an empty field, and any
        ' other value gets two decimals with no grouping. For example, 12.5 becomes "12.50" and
        ' 1234.567 becomes "1234.57", with the current culture's decimal separator.
        If iBSDec(BAGRENZ.Value) = 0 Then
            BAGRENZ.Value = ""
        Else
            BAGRENZ.Value = iBSDec(BAGRENZ.Value).ToString("####0.00")
        End If
    End Sub
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' From CB_PDF, Up jumps back to H_DATUM instead of CB_AUS.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_DRD.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Down
                CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_VOR.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Down
                ' Down and Enter go to CB_BA only under the same conditions in which the click
                ' handlers leave it usable (a BAUAKTE is set and PDF is checked). Otherwise focus
                ' goes to F8.
                If BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                If BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        ' The status hint names the current BAUAKTE that the PDF would be stored in.
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & " gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : CB_VOR.Focus()
            Case Keys.Down : F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : F8.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        Call KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' The toolbar button reuses the menu item's handler, so both share one code path.
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Restores a normal window at the top-left corner, 1010 by 370 pixels. The origin is also
        ' stored in x_pos and y_pos.
        x_pos = 0
        y_pos = 0
        WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, 1010, 370)
    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, check changes are ignored, so setting the item in code then
        ' does not call L_SCHRIST.
        If StartMerker = True Then Exit Sub
        Call L_SCHRIST()
        ' The options drop-down is reopened, so the menu stays visible after the item is toggled.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click

        ' Cursor.Current shows the wait cursor only until the application next processes messages,
        ' so it does not persist while the dialog is open.
        Cursor.Current = Cursors.WaitCursor

        Dim KABLE220 As New KABLE220

        KABLE220.ShowInTaskbar = False

        Try

            Me.Enabled = False

            KABLE220.ShowDialog()
            KABLE220.Dispose()

        Catch exp As Exception

            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

            Exit Sub

        Finally

            Me.Enabled = True

        End Try

    End Sub
    ''' <summary>
    ''' Builds dtAUS from the project's KABEKT rows and binds it to EKANZ, with a progress bar that
    ''' advances one step per source row. Only rows whose KA lookup succeeds with KAART "B" are
    ''' kept.
    ''' </summary>
    Private Sub L_HOLE_EKT()

        Cursor.Current = Cursors.WaitCursor

        dtEKT = New DataTable
        dtEKT.Columns.Add("MAR", GetType(Boolean))
        dtEKT.Columns.Add("DOZ", GetType(String))
        dtEKT.Columns.Add("OZ_", GetType(String))
        dtEKT.Columns.Add("TL_", GetType(String))
        dtEKT.Columns.Add("NR_", GetType(String))
        dtEKT.Columns.Add("TOZ", GetType(String))
        dtEKT.Columns.Add("TNU", GetType(String))

        Dim cmdEKT As New Odbc.OdbcCommand

        cmdEKT.Parameters.Clear()

        Try
            cmdEKT.Connection = cnnPGMKAIBS
            ' Rows come sorted by OZ, then BEZ, and dtAUS keeps that order because rows are
            ' appended in loop order.
            cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ ASC, BEZ ASC"
            cmdEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdEKT.CommandType = CommandType.Text
            daEKT.SelectCommand = cmdEKT
            ' Filling a new table gives dtEKT the query's own columns, which the loop reads by
            ' name (KA, OZ, TL, NR, BEZ).
            dtEKT = New DataTable
            daEKT.Fill(dtEKT)
            ' An empty result is bound to the grid right away. The loop then runs zero times, and
            ' the grid is rebound to the empty dtAUS further down.
            If dtEKT.Rows.Count = 0 Then
                Me.EKANZ.Show()
                Me.EKANZ.DataSource = dtEKT
            End If
        Catch exp As Exception

            ' A failure is reported but does not stop the method. The loop then works with the
            ' rows dtEKT holds at that point.
            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

        Finally
            If Not cmdEKT Is Nothing Then cmdEKT.Dispose()
        End Try

        ' dtAUS has the grid's column layout. MAR is a Boolean mark, and the other columns hold
        ' display strings.
        dtAUS = New DataTable
        dtAUS.Columns.Add("MAR", GetType(Boolean))
        dtAUS.Columns.Add("DOZ", GetType(String))
        dtAUS.Columns.Add("OZ_", GetType(String))
        dtAUS.Columns.Add("TL_", GetType(String))
        dtAUS.Columns.Add("NR_", GetType(String))
        dtAUS.Columns.Add("TOZ", GetType(String))
        dtAUS.Columns.Add("TNU", GetType(String))

        ' "EIN" sets up the progress bar with one step per source row. The "AUS" call after the
        ' loop closes it.
        Call L_PB_ANZ("EIN", dtEKT.Rows.Count)

        Dim drDOZ_A As String = ""
        Dim drOZ_A As String = ""
        Dim drTL_A As String = ""
        Dim drNR_A As String = ""
        Dim drTOZ_E As String = ""
        Dim drTNU_E As String = ""

        Dim DIMKABKOA As Integer = 0

        For icnt = 0 To dtEKT.Rows.Count - 1 Step 1

            UPB.PerformStep()

            ' KAS210_LEKA returns the row index in DIMKABKOA. The row is kept only when
            ' DollarStatus is 0 afterwards and that row of dtKABKOA_ALLE has KAART "B".
            Call KAS210_LEKA("A", iBSStr(dtEKT.Rows(icnt)("KA")).Trim, DIMKABKOA)

            If DollarStatus = 0 And iBSStr(dtKABKOA_ALLE.Rows(DIMKABKOA)("KAART")).Trim = "B" Then

                ' OZ is kept untrimmed, because the same raw value also goes to KAS113_LSHIFT and
                ' L_OZ_LESEN.
                drOZ_A = iBSStr(dtEKT.Rows(icnt)("OZ"))
                drTL_A = iBSStr(dtEKT.Rows(icnt)("TL")).Trim
                drNR_A = iBSStr(dtEKT.Rows(icnt)("NR")).Trim
                drTNU_E = iBSStr(dtEKT.Rows(icnt)("BEZ")).Trim

                ' KAS113_LSHIFT fills the shared G_ values from the OZ. Of these, only G_DROZ is
                ' used here, as the DOZ column.
                Call KAS113_LSHIFT(iBSStr(dtEKT.Rows(icnt)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Runs one KABPOS query per kept row.
                Call L_OZ_LESEN(iBSStr(dtEKT.Rows(icnt)("OZ")), drTOZ_E)

                ' Each added row starts marked (MAR = True). Values follow the column order MAR,
                ' DOZ, OZ_, TL_, NR_, TOZ, TNU.
                dtAUS.Rows.Add(True, G_DROZ, drOZ_A, drTL_A, drNR_A, drTOZ_E, drTNU_E)

            End If

        Next

        Me.EKANZ.Show()
        Me.EKANZ.DataSource = dtAUS

        Call L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Returns the trimmed TEXT of the first KABPOS row matching firm, project and OZ. It returns
    ''' "??" when no row matches, and stays "" if the query fails, because _toz is cleared first.
    ''' </summary>
    Private Sub L_OZ_LESEN(ByRef _oz_ As String, ByRef _toz As String)
        _toz = ""

        Dim cmdToz As New Odbc.OdbcCommand
        cmdToz.Parameters.Clear()
        Try
            cmdToz.Connection = cnnPGMKAIBS
            cmdToz.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdToz.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdToz.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdToz.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz_
            cmdToz.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdToz
            ' A new table per call keeps rows from the previous lookup out of Rows(0), since Fill
            ' would append to an existing table.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                _toz = "??"
            Else
                _toz = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
            End If
        Catch exp As Exception

            Dim st As New StackTrace(exp, True)
            Dim fhm1 As New Fehlermeldung(st, exp)

        Finally
            If Not cmdToz Is Nothing Then cmdToz.Dispose()
        End Try

    End Sub

End Class
