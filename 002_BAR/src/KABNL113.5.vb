' Form KABNL113, an iBSForm, loads the current project's KABPRO row on startup and copies its
' per-level digit counts and OZ mask into shared globals. It also reads the global archive folder
' and this user's saved window layout from KAVOR through ODBC on cnnPGMKAIBS. The three KAVOR
' routines share one adapter and table, and each one re-points the adapter at its own query before
' using it. The layout is restored by L_HOLE_VG and written back by L_SETZE_VG from FormClosed,
' before the connections close. Toolbar and menu handlers open helper tools or forward to other
' items.
Imports iBS
Imports iBS.DBFunktionen
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Permissions
Imports Infragistics.Win.UltraWinTree
Imports GL
Imports GL.MDIMain
Imports combit.ListLabel.Expressions
Imports Microsoft.VisualBasic.Logging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Data
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.GLModule
Imports System.Timers
Imports iBSWindowsControls2.Win
Imports iBSWindowsControls2
Imports Infragistics.Win.UltraWinEditors
Imports System.Transactions
Imports Infragistics.Documents.Excel
Imports System.Drawing.Printing
Imports Infragistics.Documents.Report
Imports combit.ListLabel

Friend Partial Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

    ' + Start 150224
    Public Me_Text As String = "Neustrukturierung LV [15.02.2024]"    ' + Ende 150224

    ''' <summary>
    ''' Supplies the company, user name, layout connection string and layout-management flag used
    ''' when loading settings.
    ''' </summary>
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben

    ''' <summary>
    ''' Every query in this file runs on cnnPGMKAIBS; FormClosed closes both connections, and only
    ''' after the layout has been saved.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR are shared by L_HOLE_AR, L_HOLE_VG and L_SETZE_VG; each call replaces
    ''' the SelectCommand and regenerates the insert, update and delete commands, so the adapter
    ''' always matches the last query run.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New System.Data.DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New System.Data.DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New System.Data.DataTable

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New System.Data.DataTable

    Dim daOKABPOS As New OdbcDataAdapter
    Dim dtOKABPOS As New System.Data.DataTable

    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New System.Data.DataTable

    Dim daKABPOT As New OdbcDataAdapter
    Dim dtKABPOT As New System.Data.DataTable

    Dim daKABPOV As New OdbcDataAdapter
    Dim dtKABPOV As New System.Data.DataTable

    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New System.Data.DataTable

    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New System.Data.DataTable

    Dim daKABMEK As New OdbcDataAdapter
    Dim dtKABMEK As New System.Data.DataTable

    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New System.Data.DataTable

    Dim daKABKTM As New OdbcDataAdapter
    Dim dtKABKTM As New System.Data.DataTable

    Dim daKABGOZ As New OdbcDataAdapter
    Dim dtKABGOZ As New System.Data.DataTable

    Dim dtST1 As New System.Data.DataTable
    Dim drST1 As DataRow = dtST1.NewRow

    Dim dtPOS As New System.Data.DataTable
    Dim drPOS As DataRow = dtPOS.NewRow

    Dim dtPROTO As New System.Data.DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim AnzFeh As Integer = 0
    Dim AKPR As String = ""
    Dim MEMA As String = ""
    ''' <summary>
    ''' Filled from KABPRO.OZ_MASKE by L_HOLE_PR.
    ''' </summary>
    Dim OZMaske As String = ""

    Dim P_TREE As Boolean = True

    ''' <summary>
    ''' Set to False only while L_HOLE_VG fires tsm_NORM for an off-screen window, and True again
    ''' straight after.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' The 100 defaults are overwritten by L_HOLE_VG from the stored X_POS and Y_POS keys.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    ''' <summary>
    ''' Set by L_HOLE_AR from the ARCHIV key of the global KAVOR row; empty means no archive folder
    ''' is configured.
    ''' </summary>
    Dim ArchivVerzeichnis As String = ""

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Writes a numeric editor into a row field: a non-empty, non-zero value is stored as Long;
    ''' otherwise the field gets DBNull when ue_DBNull is True, else ue_Wert. Zero counts as empty,
    ''' so with value 0, ue_DBNull False and ue_Wert 5 the field becomes 5.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

#Region "Load"
    Private Sub KABNL113_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs the shared translation over all controls when the form loads.
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
#End Region

#Region "Defaults"
    ''' <summary>
    ''' ART "AUS" hides the progress bar UPB and brings back F7; any other value resets UPB to 0,
    ''' sizes it to 150 pixels, sets its maximum to V_MAX and hides F7 in its place.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F7.Show()
        Else
            UPB.Value = 0
            UPB.Width = 150
            UPB.Show()
            UPB.Maximum = V_MAX
            F7.Hide()
            ' UPB_WiN True keeps the themed fill; otherwise the theme is made transparent so the
            ' global foreground and background colours show.
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = (Alpha.Default)
            Else
                UPB.FillAppearance.ThemedElementAlpha = (Alpha.Transparent)
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            ' Step 1 means each step advances one unit, so V_MAX steps fill the bar.
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Loads the KABPRO row for BAR_Global.PR_FIRMA and PROJEKT_NR; without a row the user is told
    ''' and the form closes, otherwise the title, the G_OZ* digit counts and OZMaske are set from
    ''' that row.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim MyODBC As New OdbcCommand
        MyODBC.Parameters.Clear()

        Try

            MyODBC.Connection = cnnPGMKAIBS

            MyODBC.CommandText = "SELECT * FROM KABPRO" & " " &
                                 "WHERE FIRMA = ?" & " AND" & " " &
                                 "NUMMER = ?"

            ' ODBC binds ? placeholders by position, so the parameters must be added in the same
            ' order as the ? marks in the SQL.
            MyODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            MyODBC.Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            MyODBC.CommandType = CommandType.Text
            daKABPRO.SelectCommand = MyODBC
            ' A fresh table each call means an earlier project's rows never stay behind.
            dtKABPRO = New Data.DataTable
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ' The dialog is described entirely in ASKText as key/value items; only T0 (the
                ' message) and B0 ("OK") carry values, and the other keys are set to empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt '" & iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & "' nicht gefunden!")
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


                ' Exit Sub after Close keeps the code below from reading Rows(0) of an empty
                ' table.
                Me.Close()
                Exit Sub

            End If

            ' For NUMMER "4711  " the title becomes Me_Text, " · ", "4711", " · " and the trimmed
            ' KUBEZ1.
            Me.Text = Me_Text & " · " & iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

            ' Digit counts for levels 5 down to 1, the position and the index, read as integers
            ' into shared globals.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            OZMaske = iBSStr(dtKABPRO.Rows(0)("OZ_MASKE")).Trim

        Catch ex As Exception

            ' Any failure while loading the project is reported and the form is closed, since
            ' nothing else here can run without it.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Me.Close()

        Finally

            If MyODBC IsNot Nothing Then
                MyODBC.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") and takes the ARCHIV key
    ''' from its DRVOR string into ArchivVerzeichnis, warning when the row or the key is missing.
    ''' </summary>
    Private Sub L_HOLE_AR()

        Dim MyODBC As New OdbcCommand

        MyODBC.Parameters.Clear()

        Try

            MyODBC.Connection = cnnPGMKAIBS

            MyODBC.CommandText = "SELECT * FROM KAVOR" & " " &
                                 "WHERE PROGRAMM = ?" & " and" & " " &
                                 "BENUTZER = ?"

            MyODBC.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            MyODBC.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            MyODBC.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = MyODBC

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Passing True to the command builder names the generated parameters after the
            ' columns.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim InitString As String = ""

            ' With no global row InitString stays empty and the ARCHIV lookup below still runs on
            ' it.
            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globaleinstellungen " & "ist kein Eintrag für die Archivierung vorhanden!")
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
                ASK()

            Else
                InitString = dtKAVOR.Rows(0)("DRVOR")
            End If

            ArchivVerzeichnis = iBSStr(GetItemID(InitString, "ARCHIV"))

            If ArchivVerzeichnis = "" Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Archivierungsverzeichnis in den Globaldaten vorhanden!")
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
                ASK()

            End If

        Catch ex As Exception

            ' Unlike L_HOLE_PR, an error here is only reported and the form stays open.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")


        Finally

            If MyODBC IsNot Nothing Then
                MyODBC.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets up OZANZ's layout store, then loads this user's KAVOR row for this form, creating it
    ''' with defaults when absent, and applies its window state, position, size, menu checks, SW_
    ''' values and splitter position.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' OZANZ keeps its layout under company, form name, user and layout "STANDARD" in the DBIBS
        ' database.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim MyODBC As New OdbcCommand
        MyODBC.Parameters.Clear()

        'TREE-POSITION etc.

        Try

            MyODBC.Connection = cnnPGMKAIBS

            MyODBC.CommandText = "SELECT * FROM KAVOR" & " " &
                                 "WHERE PROGRAMM = ?" & " and" & " " &
                                 "BENUTZER = ?"

            MyODBC.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            MyODBC.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            MyODBC.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = MyODBC

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim InitString As String = ""

            ' This count is zero only when the query returns no row for this form and user, which
            ' is when a default row is created.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim drKAVOR As DataRow = dtKAVOR.NewRow

                ' Defaults for a first start; X_POS "0" makes the window open centred.
                PutItemID(InitString, "tsm_TT", "T")            ' Tooltip Ein
                PutItemID(InitString, "SW_S", "1")
                PutItemID(InitString, "SW_P", "1")              ' Position
                PutItemID(InitString, "X_POS", "0")             ' X-Posi
                PutItemID(InitString, "Y_POS", "0")             ' Y-Posi
                PutItemID(InitString, "ME_X", "1000")           ' Breite
                PutItemID(InitString, "ME_Y", "700")            ' Höhe
                PutItemID(InitString, "SPLITTER_VER", "490")    ' Mitte V
                PutItemID(InitString, "MERKER_MAX", "F")    ' Maximiert

                drKAVOR("DRVOR") = InitString
                drKAVOR("PROGRAMM") = Me.Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)

                ' Update sends the new row through the generated InsertCommand, so L_SETZE_VG
                ' later finds a row to change.
                daKAVOR.Update(dtKAVOR)

            Else

                InitString = dtKAVOR.Rows(0)("DRVOR")

            End If

            ' "T" maximises and skips all saved size and position keys.
            If iBSStr(GetItemID(InitString, "MERKER_MAX")) = "T" Then

                Me.WindowState = FormWindowState.Maximized

            Else

                Dim iWid As Integer = 1000
                Dim iHei As Integer = 700

                Try

                    iWid = iBSInt(GetItemID(InitString, "ME_X"))
                    iHei = iBSInt(GetItemID(InitString, "ME_Y"))

                    ' Sizes below 200 fall back to the defaults, so a stored ME_X of 150 opens
                    ' 1000 wide.
                    If iWid < 200 Then
                        iWid = 1000
                    End If

                    If iHei < 200 Then
                        iHei = 700
                    End If

                Catch ex As Exception

                    ' Any conversion error keeps the default 1000 x 700.
                    iWid = 1000
                    iHei = 700

                End Try

                X_POS = iBSInt(GetItemID(InitString, "X_POS"))
                Y_POS = iBSInt(GetItemID(InitString, "Y_POS"))

                ' Only X_POS is tested, so X 0 with any Y still centres the form.
                If X_POS = 0 Then

                    Me.StartPosition = FormStartPosition.CenterScreen

                Else

                    Me.SetDesktopBounds(X_POS, Y_POS, iWid, iHei)

                End If

            End If

            Dim LeftPosi As Integer = 0
            Dim TopPosi As Integer = 0

            Dim AS_Screens() As Screen = Screen.AllScreens
            Dim aoK As Boolean = False
            Dim DeviceName As String = ""

            ' The stored position counts as on-screen when it does not exceed the right and bottom
            ' edge of at least one screen, offsets included. For example, X_POS 2500 passes when a
            ' second screen lies to the right of a 1920 x 1080 screen.
            For Each sc As Screen In AS_Screens

                DeviceName = DeviceName & sc.DeviceName

                LeftPosi = sc.Bounds.Width
                TopPosi = sc.Bounds.Height

                If X_POS <= sc.Bounds.Right And Y_POS <= sc.Bounds.Bottom Then
                    aoK = True
                    Exit For
                End If

            Next

            ' When no screen holds the stored position, tsm_NORM is fired with StartMerker False
            ' around the call.
            If aoK = False Then

                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            ' tsm_SCHRIST is checked, and L_SCHRIST run, only when the key is "T"; empty or any
            ' other value leaves it unchecked.
            If iBSStr(GetItemID(InitString, "tsm_SCHRIST")) = "" Then

                tsm_SCHRIST.Checked = False

            Else
                If iBSStr(GetItemID(InitString, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            ' A missing tsm_TT key counts as on, matching the "T" written into a new row.
            If iBSStr(GetItemID(InitString, "tsm_TT")) = "" Then

                tsm_TT.Checked = True

            Else
                If iBSStr(GetItemID(InitString, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' Each SW_ value below 1, including a missing key read as 0, is raised to 1.
            SW_5.Value = iBSInt(GetItemID(InitString, "SW_5"))
            If SW_5.Value < 1 Then SW_5.Value = 1

            SW_4.Value = iBSInt(GetItemID(InitString, "SW_4"))
            If SW_4.Value < 1 Then SW_4.Value = 1

            SW_3.Value = iBSInt(GetItemID(InitString, "SW_3"))
            If SW_3.Value < 1 Then SW_3.Value = 1

            SW_2.Value = iBSInt(GetItemID(InitString, "SW_2"))
            If SW_2.Value < 1 Then SW_2.Value = 1

            SW_1.Value = iBSInt(GetItemID(InitString, "SW_1"))
            If SW_1.Value < 1 Then SW_1.Value = 1

            SW_P.Value = iBSInt(GetItemID(InitString, "SW_P"))
            If SW_P.Value < 1 Then SW_P.Value = 1

            Dim Mitte As Integer = 0

            Try

                ' A stored 0 becomes 500; if the splitter rejects the value, the Catch uses 490
                ' instead.
                Mitte = iBSInt(GetItemID(InitString, "SPLITTER_VER"))
                If Mitte = 0 Then Mitte = 500

                SPLITTER_VER.SplitterDistance = Mitte

            Catch ex As Exception

                SPLITTER_VER.SplitterDistance = 490

            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception

            ' Any other error ends the load silently, leaving later settings at their designer
            ' values.
            Exit Sub

        Finally

            If MyODBC IsNot Nothing Then
                MyODBC.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Re-reads this user's KAVOR row and writes the current window state, bounds, tooltip setting,
    ''' SW_ values and splitter position into its DRVOR string, then saves it.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim MyODBC As New OdbcCommand

        MyODBC.Parameters.Clear()

        'TREE-POSITION etc.

        Try

            MyODBC.Connection = cnnPGMKAIBS

            MyODBC.CommandText = "SELECT * FROM KAVOR" & " " &
                                 "WHERE PROGRAMM = ?" & " and" & " " &
                                 "BENUTZER = ?"

            MyODBC.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            MyODBC.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            MyODBC.CommandType = Data.CommandType.Text
            ' The query is run again here, so the save does not depend on what L_HOLE_AR or
            ' L_HOLE_VG last left in the shared adapter.
            daKAVOR.SelectCommand = MyODBC

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim InitString As String = ""

            ' Needs the row L_HOLE_VG creates; with no row, Rows(0) throws and the Catch shows the
            ' write error.
            InitString = dtKAVOR.Rows(0)("DRVOR")
            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then

                PutItemID(InitString, "MERKER_MAX", "T")

            Else

                PutItemID(InitString, "MERKER_MAX", "F")

            End If

            Dim SaveBounds As System.Drawing.Rectangle = Me.Bounds
            ' A minimized form's Bounds do not hold its normal place and size, so RestoreBounds is
            ' saved instead.
            If Me.WindowState = FormWindowState.Minimized Then SaveBounds = Me.RestoreBounds

            ' A maximised form saves its maximised bounds here, but on reload MERKER_MAX "T" makes
            ' L_HOLE_VG skip them.
            PutItemID(InitString, "X_POS", SaveBounds.X)
            PutItemID(InitString, "Y_POS", SaveBounds.Y)
            PutItemID(InitString, "ME_X", SaveBounds.Width)
            PutItemID(InitString, "ME_Y", SaveBounds.Height)

            If tsm_TT.Checked Then

                PutItemID(InitString, "tsm_TT", "T")            ' Tooltip Ein

            Else

                PutItemID(InitString, "tsm_TT", "F")

            End If

            PutItemID(InitString, "SW_5", SW_5.Value)
            PutItemID(InitString, "SW_4", SW_4.Value)
            PutItemID(InitString, "SW_3", SW_3.Value)
            PutItemID(InitString, "SW_2", SW_2.Value)
            PutItemID(InitString, "SW_1", SW_1.Value)

            PutItemID(InitString, "SW_P", SW_P.Value)              ' Position

            Dim Mitte As Integer = 0

            Mitte = SPLITTER_VER.SplitterDistance

            PutItemID(InitString, "SPLITTER_VER", Mitte)

            ' Editing the fetched row marks it modified, so Update uses the generated
            ' UpdateCommand.
            drKAVOR("DRVOR") = InitString
            drKAVOR("PROGRAMM") = Me.Name
            drKAVOR("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' Any failure in reading or writing the settings ends up in this one message.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben (KABNL113)!")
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

        Finally

            If MyODBC IsNot Nothing Then
                MyODBC.Dispose()
            End If

        End Try

    End Sub

#End Region

#Region "FormClosed"

    ''' <summary>
    ''' Flashes F7 in F7Farbe for 100 ms, restores its colour, saves the layout, then closes the
    ''' connections.
    ''' </summary>
    Private Sub KABNL113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Refresh paints the flash colour before the thread sleeps, otherwise it would never be
        ' seen.
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' Must run before the connections are closed, because it queries and updates through
        ' cnnPGMKAIBS.
        L_SETZE_VG()
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

#End Region

#Region "Subs"

    Private Sub KABNL113_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub KABNL113_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub

#End Region

#Region "Shown"
    ''' <summary>
    ''' L_START runs on Shown, once the form is first on screen.
    ''' </summary>
    Private Sub ME_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        L_START()
    End Sub
#End Region

    Private Sub KABNL113_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click

        ' Process.Start finds calc.exe and notepad.exe through the system search path.
        Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click

        Process.Start("notepad.exe")

    End Sub

#Region "Toolbar"

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' BEENDEN
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        ' The toolbar button calls RECHNER directly rather than cnm218_Rechner.
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Forwards to the menu item so the toolbar button and the menu share one handler.
        tsm_NORM.PerformClick()
    End Sub

#End Region

End Class
