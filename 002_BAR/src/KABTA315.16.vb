' Sets up a form for tabular measurement entry around the grid MEEIN and restores and saves its
' view settings for each program and user. L_HOLE_VG reads the single KAVOR row for Me.Name and
' the current user. It creates that row with defaults on first use. It applies the settings held
' in its DRVOR key/value string (read with GetItemID, written with PutItemID) to window, toggles
' and splitters. It then loads the project row from KABPRO to build the caption and fill the OZ
' digit-count globals. L_SETZE_VG reads the same row again, writes the current state back into
' DRVOR and updates the table, so it relies on the row L_HOLE_VG creates. Key overrides map F3,
' F7/Escape and F8 to their buttons and turn one specific Enter message into a Tab.
Imports System
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Layout
Imports Infragistics.Documents.Report.Table
Imports Infragistics.CalcEngine

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Base caption; L_HOLE_VG appends the project's customer name parts to it after " | ".
    ''' </summary>
    Dim Me_Text As String = "315 Tabellarische Aufmaßerfassung [10.10.2023]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Connection used by the KAVOR and KABPRO queries in this file.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Saved window position read by L_HOLE_VG; an x_pos of 0 means the form is centred instead of
    ''' placed. When the form starts maximized, both stay 0 because they are not read from the
    ''' settings.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim HITS As Integer = 0

    ''' <summary>
    ''' Adapter and table for the one KAVOR settings row of this form and user; the adapter gets
    ''' builder-generated insert, update and delete commands so that Update can write changes back.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    ''' <summary>
    ''' Filled by L_HOLE_VG with the project row matching PR_FIRMA and PROJEKT_NR; only Rows(0) is
    ''' read.
    ''' </summary>
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daKABPOA1 As New OdbcDataAdapter
    Dim dtKABPOA1 As New DataTable

    Dim daKABMEK As New OdbcDataAdapter
    Dim dtKABMEK As New DataTable

    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim dtMEK As New DataTable
    Dim dtMED As New DataTable
    Dim drMED As DataRow = dtMED.NewRow

    Dim dtKOM As New DataTable

    ''' <summary>
    ''' L_HOLE_VG sets this False only for the duration of its own tsm_NORM.PerformClick call and
    ''' sets it back to True right after.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim p_sort As String = ""
    Dim sum_lv As Decimal = 0
    ''' <summary>
    ''' Row height value with default 25; L_HOLE_VG loads it from OZANZ_ZH and replaces anything
    ''' below 20 with 25, and L_SETZE_VG saves the active grid row's height under that key.
    ''' </summary>
    Dim ozanz_zh As Integer = 25
    Dim P_TREE As Boolean = True

    Dim LEPO As String = ""

    ''' <summary>
    ''' Taken from the project's ADRESSEN column, with a fixed letter string used when that column
    ''' is blank.
    ''' </summary>
    Dim AdressBereich As String = ""

    Dim ttab(5) As String

    ''' <summary>
    ''' Set to True when F7 or Escape is pressed, before F7's click runs, so the click handler
    ''' already sees it set.
    ''' </summary>
    Dim KeineEvents As Boolean = False
    Dim AufsetzenMit As String = ""

    ''' <summary>
    ''' Each mapped key first focuses its button, then raises its click and returns True so the key
    ''' goes no further. The Control and Enter branches are empty, so those keys, like all unmapped
    ''' ones, fall through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Abfangen von Control + Tab (Nächste TabPage) 
        If keyData = Keys.Control Then
        End If
        '
        If keyData = Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        End If
        '
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            KeineEvents = True
            F7.Focus()
            F7.PerformClick()
            Return True
        End If
        '
        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If
        '
        If keyData = Keys.Enter Then
        End If
        '
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Enter is turned into a Tab only when the message's LParam carries this exact value; any
    ''' other Enter message goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Abfangen von ENTER (TAB auslösen)
        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                ' SendKeys queues a Tab keystroke, so focus moves to the next control, and
                ' returning True stops the original Enter.
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' Restores the form's saved view and loads the project. The settings part runs inside its own
    ''' Try and exits the method on any error, before the project is read. The project part closes
    ''' the form when no project row exists or a query fails. The F7/F8 colours at the end are set
    ''' only if the method was not left earlier.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi
        ' On short screens the panel is anchored top, left and right and the form is shrunk to the
        ' screen height minus 50, e.g. SCREEN_VER 900 gives a height of 850.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
            Me.Height = SCREEN_VER - 50
        Else
        End If
        Panel1.AutoScroll = True
        '
        MEEIN.iBSFirma = AppVar.FIRMA
        MEEIN.iBSProgramm = Me.Name
        MEEIN.iBSBenutzer = AppVar.BENUTZER
        MEEIN.iBSLayoutName = "STANDARD"
        MEEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        MEEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        '
        ' Formular NACHLADEN
        Dim myKAVOR As New OdbcCommand
        Dim cbKAVOR As OdbcCommandBuilder
        '
        myKAVOR.Parameters.Clear()
        Using myKAVOR
            Try
                With myKAVOR
                    '
                    .Connection = cnnPGMKAIBS
                    ' Positional ODBC parameters: the two '?' are bound in the order the
                    ' parameters are added, program first, then user.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    .CommandType = CommandType.Text
                    daKAVOR.SelectCommand = myKAVOR

                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)
                    ' The builder creates insert, update and delete commands from the select; the
                    ' True argument makes it use column names for parameter names.
                    cbKAVOR = New OdbcCommandBuilder(daKAVOR)
                    daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                    daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                    daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
                    '
                    Dim DRVOR As String = ""
                    '
                    If dtKAVOR.Rows.Count = 0 Then
                        '
                        Dim MyRow As DataRow = dtKAVOR.NewRow
                        '
                        PutItemID(DRVOR, "tsm_TT", "T")
                        PutItemID(DRVOR, "GRAD", "8")
                        '
                        PutItemID(DRVOR, "PDF_QUER", "F")
                        PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                        '
                        PutItemID(DRVOR, "EXART_EXCEL", "T")
                        PutItemID(DRVOR, "EXART_PDF", "F")
                        '
                        PutItemID(DRVOR, "OZANZ_ZH", "25")
                        '
                        PutItemID(DRVOR, "X_POS", "0")
                        PutItemID(DRVOR, "Y_POS", "0")
                        PutItemID(DRVOR, "ME_X", "1200")
                        PutItemID(DRVOR, "ME_Y", "800")
                        '
                        PutItemID(DRVOR, "SPLITTER_HOR", "30")
                        PutItemID(DRVOR, "SPLITTER_HOO", "600")
                        PutItemID(DRVOR, "SPLITTER_HO1", "300")


                        PutItemID(DRVOR, "SPLITTER_VER", "1400")
                        '
                        PutItemID(DRVOR, "MERKER_MAX", "T")
                        '
                        MyRow.Item("DRVOR") = DRVOR
                        MyRow.Item("PROGRAMM") = Me.Name
                        MyRow.Item("BENUTZER") = AppVar.BENUTZER
                        '
                        dtKAVOR.Rows.Add(MyRow)
                        daKAVOR.Update(dtKAVOR)
                        '
                    Else
                        '
                        DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                        '
                    End If
                    '
                    If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "" Then PutItemID(DRVOR, "MERKER_MAX", "T")
                    If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                        '
                        Me.WindowState = FormWindowState.Maximized
                        '
                    Else
                        '
                        Dim XX As Integer = 1200
                        Dim YY As Integer = 800
                        Try
                            XX = iBSInt(GetItemID(DRVOR, "ME_X"))
                            YY = iBSInt(GetItemID(DRVOR, "ME_Y"))
                            If XX < 200 Then XX = 1200
                            If YY < 200 Then YY = 800
                        Catch ex As Exception
                            XX = 1200
                            YY = 800
                        End Try
                        x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
                        y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
                        ' A stored X_POS of 0 centres the form; any other value places it at the
                        ' saved position with the size worked out above.
                        If x_pos = 0 Then
                            Me.StartPosition = FormStartPosition.CenterScreen
                        Else
                            Me.SetDesktopBounds(x_pos, y_pos, XX, YY)
                        End If
                        '
                    End If
                    '
                    ' Prüfen ob POS noch plausible ist
                    Dim screens = System.Windows.Forms.Screen.AllScreens
                    Dim sichtbar As Boolean = False
                    Dim xm As Integer
                    Dim ym As Integer
                    Dim CapT As String = ""
                    ' The saved position counts as visible when X is not beyond the right edge and
                    ' Y is not beyond the bottom edge of at least one screen. The check stops at
                    ' the first such screen.
                    For Each screen As System.Windows.Forms.Screen In screens
                        CapT = CapT & screen.DeviceName
                        xm = screen.Bounds.Right
                        ym = screen.Bounds.Bottom
                        If x_pos <= xm AndAlso y_pos <= ym Then
                            sichtbar = True
                            Exit For
                        End If
                    Next
                    ' Only upper bounds are tested, so negative coordinates still count as
                    ' visible. Example: with one 1920 x 1080 screen, X_POS 2500 exceeds the right
                    ' edge 1920 and tsm_NORM is clicked.
                    If sichtbar = False Then
                        StartMerker = False
                        tsm_NORM.PerformClick()
                        StartMerker = True
                    End If
                    '
                    '
                    ozanz_zh = iBSInt(GetItemID(DRVOR, "OZANZ_ZH"))
                    If ozanz_zh < 20 Then ozanz_zh = 25
                    '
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
                    '
                    If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                        tsm_TT.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                            tsm_TT.Checked = True
                        Else
                            tsm_TT.Checked = False
                        End If
                    End If
                    '
                    If iBSStr(GetItemID(DRVOR, "tsb_EXPAND")) = "" Then
                        tsb_EXPAND.CheckState = CheckState.Checked
                    Else
                        If iBSStr(GetItemID(DRVOR, "tsb_EXPAND")) = "T" Then
                            tsb_EXPAND.CheckState = CheckState.Checked
                        Else
                            tsb_EXPAND.CheckState = CheckState.Unchecked
                        End If
                    End If
                    If iBSStr(GetItemID(DRVOR, "tsb_UM")) = "" Then
                        tsb_UM.Checked = False
                    Else
                        If iBSStr(GetItemID(DRVOR, "tsb_UM")) = "T" Then
                            tsb_UM.Checked = True
                        Else
                            tsb_UM.Checked = False
                        End If
                    End If
                    ' Adding a control to another Controls collection removes it from its previous
                    ' parent, so this puts MEEIN into Panel2 and SPLITTER_HOO into Panel1 of
                    ' SPLITTER_VER.
                    If tsb_UM.Checked = True Then
                        SPLITTER_VER.Panel2.Controls.Add(MEEIN)
                        SPLITTER_VER.Panel1.Controls.Add(SPLITTER_HOO)
                    End If

                    '
                    If iBSStr(GetItemID(DRVOR, "SCHRITT")) = "" Then
                        SCHRITT.Value = "0"
                    Else
                        SCHRITT.Value = iBSStr(GetItemID(DRVOR, "SCHRITT"))
                    End If

                    If iBSStr(GetItemID(DRVOR, "VORGABE")) = "" Then
                        VORGABE.Value = "100"
                    Else
                        VORGABE.Value = iBSStr(GetItemID(DRVOR, "VORGABE"))
                    End If
                    '
                    '
                    Dim SP As Integer = 0
                    '
                    Try
                        SP = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                        If SP = 0 Then SP = 1400
                    Catch ex As Exception
                        SP = 1400
                    End Try
                    SPLITTER_VER.SplitterDistance = SP
                    '
                    Try
                        SP = iBSInt(GetItemID(DRVOR, "SPLITTER_HOR"))
                        If SP = 0 Then SP = 30
                    Catch ex As Exception
                        SP = 30
                    End Try
                    SPLITTER_HOR.SplitterDistance = SP
                    '
                    Try
                        SP = iBSInt(GetItemID(DRVOR, "SPLITTER_HOO"))
                        If SP = 0 Then SP = 600
                    Catch ex As Exception
                        SP = 600
                    End Try
                    SPLITTER_HOO.SplitterDistance = SP
                    '
                    Try
                        SP = iBSInt(GetItemID(DRVOR, "SPLITTER_HO1"))
                        If SP = 0 Then SP = 300
                    Catch ex As Exception
                        SP = 300
                    End Try
                    SPLITTER_HO1.SplitterDistance = SP
                    '
                    SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
                    SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle
                    SPLITTER_HOO.BorderStyle = BorderStyle.FixedSingle
                    SPLITTER_HO1.BorderStyle = BorderStyle.FixedSingle
                    '
                    '
                    Me.Show()
                    Me.iBS_SetStatusText("Start aktiv...")
                    Me.Refresh()
                End With
                '
            Catch ex As Exception
                ' Reports the error with the current stack trace, then leaves the method, so the
                ' project is not loaded and the button colours are not set.
                Dim f As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End Using
        '
        Dim myPHK As New OdbcCommand
        '
        Using myPHK
            Try
                With myPHK
                    '
                    .Connection = cnnPGMKAIBS
                    ' Looks up the project by PR_FIRMA and PROJEKT_NR.
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    daKABPRO.SelectCommand = myPHK
                    daKABPRO.Fill(dtKABPRO)
                    '
                    If dtKABPRO.Rows.Count = 0 Then
                        '
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                        '
                        Me.Close()
                        Exit Sub
                    End If
                    '
                    Dim kunn As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                    Dim kube1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                    Dim kube2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
                    Dim kube3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
                    ' Caption parts are joined with " · ". Example: if KUBEZ2 is empty but KUBEZ3
                    ' is set, the last branch runs and the caption shows an empty middle part
                    ' between two separators.
                    If kube2 = "" And kube3 = "" Then
                        Me.Text = Me_Text & " | " & kube1
                    Else
                        If kube3 = "" Then
                            Me.Text = Me_Text & " | " & kube1 & " · " & kube2
                        Else
                            Me.Text = Me_Text & " | " & kube1 & " · " & kube2 & " · " & kube3
                        End If
                    End If
                    ' nicht löschen
                    AdressBereich = iBSStr(dtKABPRO.Rows(0).Item("ADRESSEN")).Trim
                    If AdressBereich = "" Then
                        AdressBereich = "ABCDEFGH JKLMN PQRSTUVWXYZ"
                    End If
                    ' Copies the number of digits for each OZ level, position and index from the
                    ' project row into globals.
                    G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
                    G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
                    G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
                    G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
                    G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
                    G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
                    G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

                    '
                End With
                '
            Catch ex As Exception
                ' On error the form is closed, but the method does not return here, so the colour
                ' settings below still run.
                Dim f As New Fehlermeldung(New StackTrace(), ex, False, "")
                Me.Close()
            Finally
                myPHK.Dispose()
            End Try
        End Using
        '

        ' Farben
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub


    ''' <summary>
    ''' Saves the current view into the KAVOR row. It reads Rows(0) without checking, so a missing
    ''' row raises an error that the Catch reports before anything is saved. DRVOR starts from the
    ''' stored string, so keys not written here, such as GRAD or PDF_QUER, are kept as they were
    ''' loaded.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim myKAVOR As New OdbcCommand
        Dim cbKAVOR As OdbcCommandBuilder
        '
        myKAVOR.Parameters.Clear()
        Using myKAVOR
            Try
                With myKAVOR
                    '
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    .CommandType = CommandType.Text
                    daKAVOR.SelectCommand = myKAVOR

                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)
                    cbKAVOR = New OdbcCommandBuilder(daKAVOR)
                    daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                    daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                    daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
                    '
                    Dim DRVOR As String = ""
                    '
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                    '
                    Dim cRow As DataRow = dtKAVOR.Rows(0)
                    '
                    If Me.WindowState = FormWindowState.Maximized Then
                        PutItemID(DRVOR, "MERKER_MAX", "T")
                    Else
                        PutItemID(DRVOR, "MERKER_MAX", "F")
                    End If
                    '
                    PutItemID(DRVOR, "X_POS", Me.Location.X)
                    PutItemID(DRVOR, "Y_POS", Me.Location.Y)
                    PutItemID(DRVOR, "ME_X", Me.Width)
                    PutItemID(DRVOR, "ME_Y", Me.Height)
                    '
                    '
                    '
                    Dim SP As Integer = 0
                    '
                    ' sichern
                    SP = SPLITTER_VER.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_VER", SP)
                    SP = SPLITTER_HOR.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_HOR", SP)
                    SP = SPLITTER_HOO.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_HOO", SP)
                    SP = SPLITTER_HO1.SplitterDistance
                    PutItemID(DRVOR, "SPLITTER_HO1", SP)
                    '
                    Try
                        ' With no active row, reading Height throws, the error is ignored and
                        ' OZANZ_ZH keeps its stored value.
                        PutItemID(DRVOR, "OZANZ_ZH", iBSInt(MEEIN.ActiveRow.Height))
                    Catch ex As Exception

                    End Try
                    '
                    If tsm_SCHRIST.Checked Then
                        PutItemID(DRVOR, "tsm_SCHRIST", "T")
                    Else
                        PutItemID(DRVOR, "tsm_SCHRIST", "F")
                    End If
                    '
                    If tsm_TT.Checked Then
                        PutItemID(DRVOR, "tsm_TT", "T")
                    Else
                        PutItemID(DRVOR, "tsm_TT", "F")
                    End If
                    '

                    If tsb_EXPAND.CheckState = CheckState.Checked Then
                        PutItemID(DRVOR, "tsb_EXPAND", "T")
                    Else
                        PutItemID(DRVOR, "tsb_EXPAND", "F")
                    End If
                    If tsb_UM.Checked Then
                        PutItemID(DRVOR, "tsb_UM", "T")
                    Else
                        PutItemID(DRVOR, "tsb_UM", "F")
                    End If
                    '
                    PutItemID(DRVOR, "SCHRITT", SCHRITT.Value)
                    PutItemID(DRVOR, "VORGABE", VORGABE.Value)
                    '
                    cRow.Item("DRVOR") = DRVOR
                    cRow.Item("PROGRAMM") = Me.Name
                    cRow.Item("BENUTZER") = AppVar.BENUTZER
                    '
                    daKAVOR.Update(dtKAVOR)
                    '
                End With
                '
            Catch ex As Exception
                Dim f As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End Using
        '

    End Sub


    ''' <summary>
    ''' Moves focus to BLATT once the form is first shown.
    ''' </summary>
    Private Sub KABTA315_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        BLATT.Focus()
    End Sub

    ''' <summary>
    ''' L_START runs first, then the form is passed to iBSTranslate.iBSTranslateControl.
    ''' </summary>
    Private Sub KABTA315_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub



End Class
