' Backs a project-discount entry form. On load it restores each user's window size, position,
' splitter and menu checks from one KAVOR row, and it writes them back when the form closes or is
' reset to normal size. The settings live in a single string column, DRVOR, which is read and
' written key by key through GetItemID and PutItemID. Loading and saving each refetch the row
' through the shared daKAVOR adapter and dtKAVOR table on cnnPGMKAIBS. The StartMerker flag orders
' startup: it blocks the normal-size reset until the first paint, which moves focus once to the
' first entry field. Helper methods copy values between DataRow columns and numeric or combo
' editors, turning empty or zero values into a blank, zero, DBNull or a default supplied by the
' caller.
Imports System.Data
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Math
Imports System.Threading
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabbedMdi
Imports System
Imports Infragistics.Win.Printing
Imports Infragistics


Partial Friend Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Version vom 04.04.2020

    Private Me_Text As String = "Projektnachlässe [04.04.2020]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Every KAVOR and KAUSER command in this file runs on cnnPGMKAIBS, and FormClosed closes both
    ''' connections only after the settings have been saved through it.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' L_HOLE_VG and L_SETZE_VG each replace this adapter's select command and rebuild its insert,
    ''' update and delete commands before using it, and both fill dtKAVOR with the same user and
    ''' program row.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASAZA As New OdbcDataAdapter
    Private dtKASAZA As New DataTable
    Private anz_kasaza As Integer = 0
    Private daKASFIT As New OdbcDataAdapter
    Private dtKASFIT As New DataTable
    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Private cbKABPRO As New OdbcCommandBuilder
    Private daKABPRN As New OdbcDataAdapter
    Private dtKABPRN As New DataTable
    Private cbKABPRN As New OdbcCommandBuilder
    Private daKABPRZ As New OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New OdbcCommandBuilder
    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' True from construction until the first Paint; while it is True, tsm_NORM_Click exits at
    ''' once, so the normal-size reset only runs after startup or when L_HOLE_VG briefly sets this
    ''' to False.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private nicht_da_pr As Boolean = True
    ''' <summary>
    ''' Set by each entry field's Enter handler to that field's name and row "1", so they always
    ''' name the field that last received focus.
    ''' </summary>
    Private AKT_FELD As String = ""
    Private AKT_ZEILE As String = ""
    Private P_SORT As String = ""
    Private loe_projekt As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private hits_ba As Integer = 0
    Private ADNR As Integer = 0
    ''' <summary>
    ''' Replaced by the stored KAVOR values in L_HOLE_VG; an X_POS of 0 there means the form is
    ''' centred instead of placed.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0

#Region "Aktionen"

#Region "Klasse"

    ''' <summary>
    ''' A DBNull column gives an empty ToString, so both an empty and a zero value show as 0 in the
    ''' editor rather than as a blank.
    ''' </summary>
    Private Sub DB2UNEDouble(
                             ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor
                             )

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    ''' <summary>
    ''' Unlike the Double variant, an empty or zero column leaves the editor blank (Nothing) instead
    ''' of showing 0.
    ''' </summary>
    Private Sub DB2UNEInteger(
                              ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor
                              )

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same rule as DB2UNEInteger but converts through Long, so values beyond the Integer range
    ''' still load.
    ''' </summary>
    Private Sub DB2UNELong(
                           ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor
                           )

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Copies the combo's selected value as an Integer; with no selection the column gets DBNull
    ''' when ue_DBNull is True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(
                               ByVal ue_dr As DataRow,
                               ByVal ue_FeldName As String,
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo,
                               ByVal ue_DBNull As Boolean,
                               ByVal ue_Wert As Integer
                               )

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' Zero counts as no entry: an editor holding 0 with ue_DBNull False and ue_Wert 5 writes 5,
    ''' and with ue_DBNull True writes DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(
                             ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                             ByVal ue_DBNull As Boolean,
                             ByVal ue_Wert As Double
                             )

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' The non-zero test uses CDbl, but the stored value goes through VB's Integer conversion,
    ''' which rounds halves to even. For example, 2.5 is stored as 2 and 0.4 is stored as 0.
    ''' </summary>
    Private Sub UNE2DBInteger(
                              ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                              ByVal ue_DBNull As Boolean,
                              ByVal ue_Wert As Integer
                              )

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same empty or zero fallback as the other UNE2DB helpers, with both the test and the stored
    ''' value converted as Long.
    ''' </summary>
    Private Sub UNE2DBLong(
                           ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean,
                           ByVal ue_Wert As Long
                           )

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Long)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

#End Region  ' Klasse

#Region "Me-Ereignisse"

    ''' <summary>
    ''' Runs L_START before translating the form's controls, so any text L_START sets is translated
    ''' as well.
    ''' </summary>
    Private Sub KABSB111_Load(
                ByVal sender As Object,
                ByVal e As System.EventArgs
                        ) Handles Me.Load

        L_START()
        iBSTranslateControl(Me)

    End Sub
    ''' <summary>
    ''' Reads or creates this user's settings row and applies it to the window, then reads the
    ''' user's project number from KAUSER and colours the F7 and F8 buttons.
    ''' </summary>
    Private Sub L_HOLE_VG()  ' Vorgaben aus KAVOR
        Try
            ' ABANZ is given the firm, this form's name, the user, layout "STANDARD", the
            ' connection string and the layout-management flag before anything else is loaded.
            ABANZ.iBSFirma = AppVar.FIRMA
            ABANZ.iBSProgramm = Me.Name
            ABANZ.iBSBenutzer = AppVar.BENUTZER
            ABANZ.iBSLayoutName = "STANDARD"
            ABANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
            ABANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

            Dim cmdKAVOR As New OdbcCommand
            cmdKAVOR.Parameters.Clear()
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                ' Clearing first keeps a repeated call from adding a second copy of the row to the
                ' shared table.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The builder derives the insert, update and delete commands from the select, and
                ' daKAVOR.Update needs them to write the row back.
                Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)

                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

                Dim DRVOR As String = ""

                ' When this user has no row for this form, default settings are built: size 1100
                ' by 460, splitter 250, position 0 (which means centred), tooltips on and not
                ' maximized.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim newrowKAVOR As DataRow = dtKAVOR.NewRow()
                    PutItemID(DRVOR, "tsm_TT", "T")
                    PutItemID(DRVOR, "SPLITTER_VER", "250")
                    PutItemID(DRVOR, "X_POS", "0")
                    PutItemID(DRVOR, "Y_POS", "0")
                    PutItemID(DRVOR, "ME_X", "1100")
                    PutItemID(DRVOR, "ME_Y", "460")
                    PutItemID(DRVOR, "MERKER_MAX", "F")
                    newrowKAVOR("DRVOR") = DRVOR
                    newrowKAVOR("PROGRAMM") = Me.Name
                    newrowKAVOR("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(newrowKAVOR)
                    ' The default row is saved at once, so L_SETZE_VG, which reads Rows(0) without
                    ' checking, finds a row at close.
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' An existing row's string is used unchanged; keys missing from it fall back
                    ' to the defaults in the checks below.
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                    'Vorgaben in DRVOR stehen lassen
                End If


                ' A maximized form ignores the stored size and position entirely.
                If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Dim BR As Integer = 1110
                    Dim HO As Integer = 460
                    Try
                        BR = iBSInt(GetItemID(DRVOR, "ME_X"))
                        HO = iBSInt(GetItemID(DRVOR, "ME_Y"))
                        ' A stored width or height under 200, or one that fails to convert, falls
                        ' back to 1110 by 460. For example, ME_X 150 with ME_Y 500 gives 1110 by
                        ' 500.
                        If BR < 200 Then BR = 1110
                        If HO < 200 Then HO = 460
                    Catch ex As Exception
                        BR = 1110
                        HO = 460
                    End Try

                    X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                    Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                    ' Only X_POS is tested, so X_POS 0 centres the form whatever Y_POS holds.
                    If X_POS = 0 Then
                        Me.StartPosition = FormStartPosition.CenterScreen
                    Else
                        Me.SetDesktopBounds(X_POS, Y_POS, BR, HO)
                    End If
                End If

                Dim screens() As Screen = Screen.AllScreens
                Dim ok As Boolean = True
                Dim anz_bildsch As String = ""
                Dim h, w As Integer
                ' The stored position is compared with the right and bottom edges of the combined
                ' desktop. Example: X_POS 2000 with screens 1920 and 2560 wide side by side is
                ' kept, because 2000 < 4480.
                For Each bildschirm As Screen In screens
                    anz_bildsch &= bildschirm.DeviceName
                    w = SystemInformation.VirtualScreen.Right
                    h = SystemInformation.VirtualScreen.Bottom
                    If X_POS > w Then
                        ok = False
                        Exit For
                    End If
                    If Y_POS > h Then
                        ok = False
                        Exit For
                    End If
                Next

                ' The normal-size handler returns early while StartMerker is True, so the flag is
                ' lowered around the click to let the reset run. It is then raised again so the
                ' first Paint still sets focus.
                If ok = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' A missing key leaves this option unchecked; only "T" checks it and also runs
                ' L_SCHRIST.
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

                ' Unlike tsm_SCHRIST, a missing tsm_TT key means checked; only an explicit value
                ' other than "T" unchecks it.
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                ' A stored SPLITTER_VER of 0 or a missing key becomes 360. If setting the distance
                ' throws, 360 is used and loading continues with the KAUSER lookup and the F7/F8
                ' colours.
                Dim hhh As Integer = 0
                Try
                    hhh = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                    If hhh = 0 Then
                        hhh = 360
                    End If
                    SPLITTER_VER.SplitterDistance = hhh
                Catch ex As Exception
                    SPLITTER_VER.SplitterDistance = 360
                End Try
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            Catch ex As Exception
            Finally
                ' Errors in the settings block above are swallowed by the empty handler, so
                ' loading goes on to KAUSER; this only releases the command.
                If cmdKAVOR IsNot Nothing Then
                    cmdKAVOR.Dispose()
                    cmdKAVOR = Nothing
                End If
            End Try
        Catch ex As Exception
            ' Reached only if setting up ABANZ fails, which skips the KAUSER lookup and the F7 and
            ' F8 colours.
            Exit Sub
        End Try

        ' This table is not cleared before the fill, and the project number is always taken from
        ' its first row.
        Dim cmdKAUSER As New OdbcCommand
        Try
            cmdKAUSER.Connection = cnnPGMKAIBS
            cmdKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdKAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSER.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdKAUSER
            daKAUSER.Fill(dtKAUSER)
            ' With no KAUSER row for the user, Rows(0) throws, and the handler below leaves the
            ' method before the button colours are set.
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim

            Dim cbKAUSER As New OdbcCommandBuilder(daKAUSER)

            daKAUSER.InsertCommand = cbKAUSER.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cbKAUSER.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cbKAUSER.GetDeleteCommand(True)

        Catch ex As Exception

            ' Builds an error report from the current stack trace and the exception, then leaves
            ' without setting the F7 and F8 colours.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            If cmdKAUSER IsNot Nothing Then
                cmdKAUSER.Dispose()
                cmdKAUSER = Nothing
            End If
        End Try

        ' Gives both function buttons their normal colours; the click handlers flash other colours
        ' and then restore these.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
    ''' <summary>
    ''' Writes the window state, bounds, menu checks and splitter distance into the existing KAVOR
    ''' row and saves it. It requires the row that L_HOLE_VG reads or creates.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' Starting from the stored string keeps any keys this method does not set, and only
            ' the keys named below are overwritten.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim LrowKAVOR As DataRow
            LrowKAVOR = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            Dim bnd As Rectangle = Me.Bounds
            ' A minimized form's Bounds do not hold its usable size, so its normal-state bounds
            ' are saved instead. A maximized form stores its current bounds together with
            ' MERKER_MAX "T".
            If Me.WindowState = FormWindowState.Minimized Then bnd = Me.RestoreBounds
            PutItemID(DRVOR, "X_POS", bnd.X)
            PutItemID(DRVOR, "Y_POS", bnd.Y)
            PutItemID(DRVOR, "ME_X", bnd.Width)
            PutItemID(DRVOR, "ME_Y", bnd.Height)

            If tsm_SCHRIST.Checked = True Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If

            Dim hhh As Integer = 0
            hhh = SPLITTER_VER.SplitterDistance
            ' The saved distance becomes the next SPLITTER_VER value, which L_HOLE_VG replaces
            ' with 360 only when it is 0 or missing.
            PutItemID(DRVOR, "SPLITTER_VER", hhh)

            LrowKAVOR("DRVOR") = DRVOR
            LrowKAVOR("PROGRAMM") = Me.Name
            LrowKAVOR("BENUTZER") = AppVar.BENUTZER
            ' Writes through the commands built from the builder above; an error here or earlier
            ' ends in the message below.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Fills ASKText with a title line and a single OK button, leaves the other text and
            ' button slots empty and resets DollarStatus before ASK shows it.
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

            ASK()
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
                cmdKAVOR = Nothing
            End If
        End Try

    End Sub

#End Region  ' Me-Ereignisse

    ''' <summary>
    ''' Settings are saved before the connections close, because L_SETZE_VG needs cnnPGMKAIBS open.
    ''' </summary>
    Private Sub KABSB111_FormClosed(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.FormClosedEventArgs
                        ) Handles Me.FormClosed

        ' Flashes F7 for 100 ms, the same feedback F7_Click gives, before the form is torn down.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABSB111_Activated(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles Me.Activated

    End Sub
    Private Sub KABSB111_Layout(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.LayoutEventArgs
                        ) Handles Me.Layout

    End Sub
    Private Sub KABSB111_Paint(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.PaintEventArgs
                        ) Handles Me.Paint

        ' Acts only on the first paint after StartMerker is True. Clearing the flag here both
        ' focuses NL_BEZ01 once and from then on lets tsm_NORM_Click run.
        If StartMerker = False Then Exit Sub
        StartMerker = False
        NL_BEZ01.Focus()

    End Sub
#End Region ' Aktionen

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#Region "-------------- Menü und Toolbar ----------"

    Private Sub cnm218_Rechner_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles cnm218_Rechner.Click

        Process.Start("calc.exe")

    End Sub
    Private Sub cnm218_Editor_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles cnm218_Editor.Click

        Process.Start("notepad.exe")

    End Sub
    ''' <summary>
    ''' Flashes the button, then closes the form, which raises FormClosed and so saves the settings.
    ''' </summary>
    Private Sub F7_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()

    End Sub
    ''' <summary>
    ''' The highlight colour stays on the button while L_SPEICHERN runs and is restored only
    ''' afterwards.
    ''' </summary>
    Private Sub F8_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        L_SPEICHERN()
        F8.BackColor = F8_FARBE_H

    End Sub
    Private Sub tsm_ENDE_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles tsm_ENDE.Click

        Me.Close()

    End Sub
    Private Sub tsb_CALC_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles tsb_CALC.Click

        RECHNER()

    End Sub
    Private Sub tsbHardCopy_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub
    ''' <summary>
    ''' Routes the toolbar button through the menu item, so the StartMerker guard and the save apply
    ''' to both.
    ''' </summary>
    Private Sub tsb_NORM_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub
    Private Sub tsm_NORM_Click(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles tsm_NORM.Click

        ' Ignored during startup. Afterwards it resets the form to the top-left corner at 1110 by
        ' 460 with the splitter at 250 and saves this at once.
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1110
        Me.Height = 460
        SPLITTER_VER.SplitterDistance = 250
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

#End Region ' Menü und Toolbar

#Region "-------------- Edit-Boxen Enter/Leave/KeyDown----------"

    ''' <summary>
    ''' Each entry field's Enter and Leave pair swaps the active and display colours, records the
    ''' current field and sets or clears the status-bar hint.
    ''' </summary>
    Private Sub NL_BEZ01_Enter(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_BEZ01.Enter

        AKT_FELD = "NL_BEZ01"
        AKT_ZEILE = "1"
        NL_BEZ01.Appearance.ForeColor = FARBE_AKT_V
        NL_BEZ01.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Bezeichnung für den Nachlaß/Zulage")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up keeps focus here because this is the first field. Down, Tab and Enter move to NL_PRO01,
    ''' and key value 127 closes the form via F7.
    ''' </summary>
    Private Sub NL_BEZ01_KeyDown(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyEventArgs
                        ) Handles NL_BEZ01.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NL_BEZ01.Focus()
            Case Keys.Down
                NL_PRO01.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
                NL_PRO01.Focus()
            Case Keys.Enter
                NL_PRO01.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint that Enter set.
    ''' </summary>
    Private Sub NL_BEZ01_Leave(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_BEZ01.Leave

        NL_BEZ01.Appearance.ForeColor = FARBE_ANZ_V
        NL_BEZ01.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub NL_PRO01_Enter(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_PRO01.Enter

        AKT_FELD = "NL_PRO01"
        AKT_ZEILE = "1"
        NL_PRO01.Appearance.ForeColor = FARBE_AKT_V
        NL_PRO01.Appearance.BackColor = FARBE_AKT_H
        ' The hint tells the user that values up to 100 are read as a percentage, larger ones as
        ' an amount, and negative values as a surcharge.
        Me.iBS_SetStatusText("Nachlaß/Zulage [=Minus] in % oder, wenn > 100 als Betragseingabe")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up goes back to NL_BEZ01, and Down or Enter goes to NL_ZWI01. Tab has no case here, unlike
    ''' in NL_BEZ01.
    ''' </summary>
    Private Sub NL_PRO01_KeyDown(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyEventArgs
                        ) Handles NL_PRO01.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NL_BEZ01.Focus()
            Case Keys.Down
                NL_ZWI01.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NL_ZWI01.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    Private Sub NL_PRO01_Leave(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_PRO01.Leave

        ' Rewrites the value as text with group separators and two decimals in the current
        ' culture. For example, 1234.5 becomes "1,234.50" under en-US.
        NL_PRO01.Value = iBSDec(NL_PRO01.Value).ToString("###,###,##0.00")
        NL_PRO01.Appearance.ForeColor = FARBE_ANZ_V
        NL_PRO01.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' This control's ForeColor and BackColor are set directly, not through Appearance, and it uses
    ''' fixed colours rather than the shared FARBE_AKT values.
    ''' </summary>
    Private Sub NL_ZWI01_Enter(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_ZWI01.Enter

        AKT_FELD = "NL_ZWI01"
        AKT_ZEILE = "1"
        NL_ZWI01.ForeColor = Color.Firebrick
        NL_ZWI01.BackColor = Color.FloralWhite
        Me.iBS_SetStatusText("Aktiviert: Die weiteren Nachlässe werden von dieser Zwischensumme ermittelt. Deaktiviert: Die Nachlässe werden von der Nettosumme ermittelt.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up goes to NL_PRO01, and Down or Enter goes on to MW01.
    ''' </summary>
    Private Sub NL_ZWI01_KeyDown(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyEventArgs
                        ) Handles NL_ZWI01.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                NL_PRO01.Focus()
            Case Keys.Down
                MW01.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                MW01.Focus()
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub
    ''' <summary>
    ''' The background returns to Silver rather than FARBE_ANZ_H, and the foreground uses the shared
    ''' display colour.
    ''' </summary>
    Private Sub NL_ZWI01_Leave(
            ByVal sender As Object,
            ByVal e As System.EventArgs
                        ) Handles NL_ZWI01.Leave

        NL_ZWI01.ForeColor = FARBE_ANZ_V
        NL_ZWI01.BackColor = Color.Silver
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

#End Region ' Edit-Boxen Enter/Leave

End Class
