' Loads one project's header row and this user's saved window preferences for the post-calculation
' form, applies them to the window, and writes them back when the form closes. L_HOLE_PR reads the
' project from KABPRO by firm and project number, shows it in the project label and copies the
' per-level digit counts into the G_OZ globals; if no project is found, it closes the form.
' L_HOLE_VG gives the grids OZANZ and NUANZ their layout settings and then reads or creates this
' user's KAVOR row. That row holds a single key/value string, DRVOR, read with GetItemID and
' written with PutItemID, which stores size, position, the maximized flag, the font and tooltip
' switches and the KA rate. L_SETZE_VG writes DRVOR back and expects the row that L_HOLE_VG
' creates. Both the F7 path and FormClosed call it before the connections are closed.
Imports GL
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Threading
Imports System.Convert
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip

Imports System.Data.Sql


Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "510 Nachkalkulation [22.06.2022]"
    Dim AppVar As AppVariable = New AppVariable
    Dim AppFarbe As AppFarben = New AppFarben
    '-----------------------------------------------------------------

    'Alle erforderlichen DB-TABELLEN Adapter , Datentabellen und weiterer Variablen müssen hier als GLOABLE deklariert werden
    Dim cnnPGMDBIBS As OdbcConnection = New OdbcConnection    ' DB-Verbindung (Zugang) zur Datenbank "VEWA_BASIS.MDB"
    ''' <summary>
    ''' Only cnnPGMKAIBS runs queries in this code; both connections are closed in FormClosed.
    ''' </summary>
    Dim cnnPGMKAIBS As OdbcConnection = New OdbcConnection    ' DB-Verbindung (Zugang) zur Datenbank "...._OFFEN.MDB"

    ''' <summary>
    ''' daKAVOR is shared by L_HOLE_VG and L_SETZE_VG; each call gives it a new SelectCommand and
    ''' rebuilds its insert, update and delete commands.
    ''' </summary>
    Dim daKAVOR As OdbcDataAdapter = New OdbcDataAdapter      ' Datenverbindung zur Programmvorgaben-Tabelle
    Dim dtKAVOR As DataTable = New DataTable

    Dim daGLME As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtGLME As DataTable = New DataTable

    Dim daKASFIT As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKASFIT As DataTable = New DataTable

    Dim daKABPOA1 As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPOA1 As DataTable = New DataTable

    Dim daKABPRO As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPRO As DataTable = New DataTable

    Dim daKABPOS As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPOS As DataTable = New DataTable

    Dim daKABPOS_1 As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPOS_1 As DataTable = New DataTable

    Dim daKABPOS1 As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPOS1 As DataTable = New DataTable

    Dim daKABTL As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABTL As DataTable = New DataTable

    Dim daKABEKT As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABEKT As DataTable = New DataTable

    Dim dtPOS As DataTable = New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow
    '-----------------------------------------------------------
    Dim daKABMED As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABMED As DataTable = New DataTable

    Dim daKABKTM As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABKTM As DataTable = New DataTable

    Dim daKABGOZ As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABGOZ As DataTable = New DataTable
    '-----------------------------------------------------------
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False
    Dim LetzteFormel As String = ""
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' StartMerker is False only while L_HOLE_VG performs the tsm_NORM click for an off-screen
    ''' window, and is set back to True right after.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim DRANZ_MERKER As Boolean = False
    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AfterRowRegionScroll As Boolean = False

    Dim len_lt As Integer = 0
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim P_TREE As Boolean = True
    Dim KeineTrigger As Boolean = False
    Dim HITS As Integer = 0
    ''' <summary>
    ''' Defaults for the stored window position; L_HOLE_VG overwrites both from DRVOR only when the
    ''' window is not restored maximized.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim oz_von As String = ""
    Dim oz_bis As String = ""

    Dim NichtsMachen As Boolean = False

    Dim start_s5 As String = ""
    Dim start_t5 As String = ""
    Dim start_s4 As String = ""
    Dim start_t4 As String = ""
    Dim start_s3 As String = ""
    Dim start_t3 As String = ""
    Dim start_s2 As String = ""
    Dim start_t2 As String = ""
    Dim start_s1 As String = ""
    Dim start_t1 As String = ""

    Dim gpg_sol_eur As Decimal = 0
    Dim gpg_ist_eur As Decimal = 0
    Dim gpg_sol_std As Decimal = 0
    Dim gpg_ist_std As Decimal = 0

    Dim gp1_sol_eur As Decimal = 0
    Dim gp1_ist_eur As Decimal = 0
    Dim gp1_sol_std As Decimal = 0
    Dim gp1_ist_std As Decimal = 0

    Dim gp2_sol_eur As Decimal = 0
    Dim gp2_ist_eur As Decimal = 0
    Dim gp2_sol_std As Decimal = 0
    Dim gp2_ist_std As Decimal = 0

    Dim gp3_sol_eur As Decimal = 0
    Dim gp3_ist_eur As Decimal = 0
    Dim gp3_sol_std As Decimal = 0
    Dim gp3_ist_std As Decimal = 0

    Dim gp4_sol_eur As Decimal = 0
    Dim gp4_ist_eur As Decimal = 0
    Dim gp4_sol_std As Decimal = 0
    Dim gp4_ist_std As Decimal = 0

    Dim gp5_sol_eur As Decimal = 0
    Dim gp5_ist_eur As Decimal = 0
    Dim gp5_sol_std As Decimal = 0
    Dim gp5_ist_std As Decimal = 0

    Dim gpei1 As Decimal = 0
    Dim gpei2 As Decimal = 0
    Dim gpei3 As Decimal = 0
    Dim gpei4 As Decimal = 0
    Dim gpei5 As Decimal = 0
    Dim gpeig As Decimal = 0
    Dim gpnu1 As Decimal = 0
    Dim gpnu2 As Decimal = 0
    Dim gpnu3 As Decimal = 0
    Dim gpnu4 As Decimal = 0
    Dim gpnu5 As Decimal = 0
    Dim gpnug As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs one query for the project of PR_FIRMA and PROJEKT_NR. If no row matches, it shows a
    ''' single-button message and closes the form. Otherwise it fills the project label and the G_OZ
    ''' digit counts from the first row.
    ''' </summary>
    Private Sub L_HOLE_PR()

        ' ********* zum Lesen der Projektdaten aus der KABPRO *********

        Dim cmdDB As OdbcCommand = New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' ODBC uses positional ? markers, so the parameter names are ignored and the Add calls
            ' must stay in marker order: FIRMA first, then NUMMER.
            cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(PROJEKT_NR).Trim
            cmdDB.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdDB
            ' A fresh table on every call keeps Fill from appending to the rows of an earlier
            ' call.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' Close does not stop this method, so Exit Sub is needed; without it, the reads of
            ' Rows(0) below would throw on the empty table.
            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is built as key/value pairs: T0 to T5 are text lines and B0 to B5 are
                ' buttons, and unused slots are set to empty. DollarStatus is reset to 0 before
                ' ASK is shown. The project number in the message comes from the first row of
                ' dtKAUSER.
                ASKText = "" : PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                Me.Close()
                Exit Sub
            End If

            ' Only the first matching row is used; any further rows are ignored.
            Dim PROJEKT_NUMMER As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            '20.07.2018 - Anzeige des Projekts geändert

            A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
            A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            ' Empty trailing parts are left out. For example, NUMMER "4711", KUBEZ1 "A", KUBEZ2
            ' "B" and an empty KUBEZ3 give "4711 - A - B". A filled KUBEZ3 with an empty KUBEZ2
            ' gives "4711 - A -  - C".
            If KUBEZ3 <> "" Then
                A_PROJEKT.Text = PROJEKT_NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
            ElseIf KUBEZ2 <> "" Then
                A_PROJEKT.Text = PROJEKT_NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2
            Else
                A_PROJEKT.Text = PROJEKT_NUMMER & " - " & KUBEZ1
            End If

            ' Each column goes through iBSInt into a G_OZ global, one per structure level, plus
            ' position and index.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung with the current stack trace, and then
            ' the form is closed.
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex, False)
            Me.Close()
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' First gives both grids the firm, program name, user, connection string and the layout name
    ''' "STANDARD". Then it loads this user's KAVOR row, creating it with defaults if it is missing,
    ''' and applies the stored window state, font, tooltip and KA settings.
    ''' </summary>
    Private Sub L_HOLE_VG()
        '******** zum Lesen der Programmvorgaben aus der KAVOR ********
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        NUANZ.iBSFirma = AppVar.FIRMA
        NUANZ.iBSProgramm = Me.Name
        NUANZ.iBSBenutzer = AppVar.BENUTZER
        NUANZ.iBSLayoutName = "STANDARD"
        NUANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        NUANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB As OdbcCommand = New OdbcCommand
        cmdDB.Parameters.Clear()
        Try

            cmdDB.Connection = cnnPGMKAIBS

            ' The row key is the form's Name plus the user, so each user has their own preferences
            ' for this program.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            ' Clearing first keeps repeated calls from stacking copies of the row.
            dtKAVOR.Clear() ' Tabelle leer machen!
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the SELECT; passing True
            ' makes it name parameters after the columns.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' 17.12.2010 - Ausgelagert und angepasst! Die KAVOR wird nur noch pro Benutzer gespeichert!
            Dim DRVOR As String = ""

            ' The return value of this second Fill is the number of rows read, so 0 means there is
            ' no KAVOR row yet for this program and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' Der Datensatz existiert noch nicht, kann durch die Löschung ausgelöst werden!
                Dim drNEWROW As DataRow : drNEWROW = dtKAVOR.NewRow

                ' New rows start with tooltips on, position 0/0, size 1280 x 1024 and the
                ' maximized flag set, so the first start opens maximized.
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                ' 01.04.2011
                PutItemID(DRVOR, "ME_X", "1280")
                PutItemID(DRVOR, "ME_Y", "1024")
                ' 13.03.2019
                PutItemID(DRVOR, "MERKER_MAX", "T")

                drNEWROW.Item("DRVOR") = DRVOR
                drNEWROW.Item("PROGRAMM") = Me.Name
                drNEWROW.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNEWROW)

                ' The row is inserted right away, so the later Rows(0) read in L_SETZE_VG finds
                ' it.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Der Datensatz existiert -> LESEN UND ZUWEISEN VON DRVOR!
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            '######################################################################################################
            '13.03.2019
            '######################################################################################################
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")).Trim = "T" Then
                ' The stored "T" flag wins over any stored position and size.
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Sizes below 200 or values that fail to convert fall back to 1280 x 1024. For
                ' example, ME_X "150" with ME_Y "900" gives 1280 x 900.
                Dim GO_X As Integer = 1280
                Dim GO_Y As Integer = 1024

                Try
                    GO_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    GO_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    If GO_X < 200 Then
                        GO_X = 1280
                    End If
                    If GO_Y < 200 Then
                        GO_Y = 1024
                    End If
                Catch ex As Exception
                    GO_X = 1280
                    GO_Y = 1024
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))


                ' X_POS 0 means no stored position, and the form is centered. Any other value
                ' places it at X_POS/Y_POS with the size above; for example, X 0 with Y 300 still
                ' centers the form.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, GO_X, GO_Y)
                End If
            End If

            ' A missing flag first goes through the sizing branch above and then ends maximized as
            ' well.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")).Trim = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If
            '######################################################################################################

            Dim screens() As Screen = Screen.AllScreens
            Dim my_OK As Boolean = False
            Dim str_ss As String = ""
            Dim my_dx As Integer = 0
            Dim my_dy As Integer = 0
            ' Each screen's bounds on the desktop are compared. A stored position past the right
            ' or bottom edge of every screen counts as off-screen and triggers the reset below.
            For Each scren As Screen In screens
                str_ss = str_ss & scren.DeviceName
                my_dx = scren.Bounds.Right
                my_dy = scren.Bounds.Bottom

                ' Only the right and bottom edges are compared, so negative coordinates always
                ' pass. On one 1920 x 1080 screen, X 3000 fails while X 1000 with Y 500 passes.
                If X_POS <= my_dx And Y_POS <= my_dy Then
                    my_OK = True
                    Exit For
                End If
            Next

            ' When no screen contains the stored position, the tsm_NORM click runs to reset the
            ' window.
            If my_OK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' 20.07.2009 - Schriftgröße
            '============================================================================
            Dim SCHRIST_CHECK As String = ""
            SCHRIST_CHECK = GetItemID(DRVOR, "tsm_SCHRIST")
            ' A missing font key leaves the switch off. "T" turns it on and calls L_SCHRIST right
            ' away, and any other value leaves it off.
            If SCHRIST_CHECK = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            '============================================================================

            ' Toolstrip Schalter für Tooltips
            '============================================================================
            Dim TT_CHECK As String = ""
            TT_CHECK = GetItemID(DRVOR, "tsm_TT")
            ' A missing tooltip key means tooltips on, which is the opposite default from the font
            ' switch.
            If TT_CHECK = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            '============================================================================

            '######################################################################################################
            '17.02.2022
            '######################################################################################################

            tstb_KA.Text = iBSStr(GetItemID(DRVOR, "KA")).Trim

            ' An empty KA value falls back to "5"; the text is not checked for being numeric here.
            If tstb_KA.Text = "" Then
                tstb_KA.Text = "5"
            End If

            '######################################################################################################

        Catch ex As Exception
            ' Any failure while loading ends the method quietly. Settings already applied stay in
            ' place, but the F7/F8 colors below are not set.
            Exit Sub
        Finally
        End Try
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
    ''' <summary>
    ''' Re-reads this user's KAVOR row, stores the current window state, position, size, font and
    ''' tooltip switches and KA text in DRVOR, and saves it. If the row is missing, Rows(0) throws
    ''' and the catch shows an error message.
    ''' </summary>
    Private Sub L_SETZE_VG()
        '******* zum Schreiben der Programmvorgaben in die KAVOR ********
        Dim cmdDB As OdbcCommand = New OdbcCommand
        cmdDB.Parameters.Clear()
        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear() ' Tabelle leer machen!
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' The keys written below are MERKER_MAX, X_POS, Y_POS, ME_X, ME_Y, tsm_SCHRIST, tsm_TT
            ' and KA.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim drKAVOR As DataRow : drKAVOR = dtKAVOR.Rows(0)

            ' 13.03.2019
            '============================================================================

            ' Merker Fenstergröße
            '============================================================================
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            '============================================================================


            ' 06.12.2007 - Merker X_POS & Y_POS - Merker Fenstergröße
            '============================================================================
            PutItemID(DRVOR, "X_POS", Me.Location.X)
            PutItemID(DRVOR, "Y_POS", Me.Location.Y)

            ' Location and size are saved even when the window is maximized. They are then the
            ' maximized bounds, which the next load ignores because MERKER_MAX is "T".
            PutItemID(DRVOR, "ME_X", Me.Width)
            PutItemID(DRVOR, "ME_Y", Me.Height)
            '============================================================================

            ' 20.07.2009 - Schriftgröße
            '============================================================================
            If tsm_SCHRIST.Checked = True Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            '============================================================================

            ' Toolstrip Schalter für Tooltips
            '============================================================================
            If tsm_TT.Checked = True Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If
            '============================================================================
            '--------------------------------------------------------------------------------------------
            'KaSatz
            '--------------------------------------------------------------------------------------------

            PutItemID(DRVOR, "KA", tstb_KA.Text)
            '--------------------------------------------------------------------------------------------

            drKAVOR.Item("DRVOR") = DRVOR
            drKAVOR.Item("PROGRAMM") = Me.Name
            drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            ' The generated update command writes the changed DRVOR back to the one row read
            ' above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' A save failure only shows a one-button message; the form still closes.
            ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
            Exit Sub
        Finally
            ' Finally Block wird ausgeführt (IMMER!)
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Flashes F7, saves the preferences, disposes a non-modal form and closes both connections.
    ''' The save must come before cnnPGMKAIBS is closed because L_SETZE_VG queries through it.
    ''' Errors from Dispose are ignored.
    ''' </summary>
    Private Sub KABNK510_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        '-------------------------------------------------------
        L_SETZE_VG()
        '---------------------------------------------------------------------------------

        Try
            If Not Me.Modal Then Me.Dispose()
        Catch ex As Exception
        End Try
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABNK510_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub KABNK510_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABNK510_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' After the short color flash, this saves the preferences and closes the form. Close raises
    ''' FormClosed, which calls L_SETZE_VG again, so this path writes the preferences twice.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The pressed color stays on F8 while L_ANZ runs and is reset only after it returns.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Refresh()
        Thread.Sleep(100)
        '---------------------------------
        L_ANZ()
        '---------------------------------

        F8.BackColor = F8_FARBE_H
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar button has no logic of its own and runs the menu item's handler.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub


    ''' <summary>
    ''' Shows the QUICKY dialog modally with this form disabled. Finally re-enables the form even if
    ''' the dialog throws. If FolgeProgramm is non-empty afterwards, F7 is clicked, so this form
    ''' saves and closes.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_QUICKY.Click
        Dim f As New QUICKY
        f.QUICKY_NAM = Me.Name
        f.QUICKY_BEZ = "510" & vbNewLine & "N a c h k a l k u l a t i o n"
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.AutoScroll = True
            f.ShowInTaskbar = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fe As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        If FolgeProgramm = "" Then
            Exit Sub
        End If
        F7.PerformClick()
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
End Class
