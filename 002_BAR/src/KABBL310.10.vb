' Loads and saves this form's per-user settings and connects its buttons and menu items to them.
' The settings sit in one KAVOR row per form name and user, as a single DRVOR string of keyed
' items read with UFModule.GetItemID and written with UFModule.PutItemID. L_HOLE_VG reads that
' row, inserting a default row when none exists, and applies window geometry, splitter position
' and menu check marks from it. L_SETZE_VG writes the current state back into the same row, and
' closing the form through FormClosed or L_ENDE runs it before the two ODBC connections are
' closed. StartMerker links the first Paint to the size reset in tsm_NORM_Click, and ebene decides
' whether the F7 handler steps back a level or closes the form.
Imports GL.iTABFunktionen.ITAB.TAB
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports GL.iTABFunktionen.ITAB
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports AR
Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Aufmaßblattverwaltung [03.03.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection()
    Dim cnnPGMKAIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection()

    ''' <summary>
    ''' Adapter and table for the settings row; L_HOLE_VG and L_SETZE_VG both refill dtKAVOR and
    ''' rebuild the adapter's insert, update and delete commands before using it.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABKTR As New Odbc.OdbcDataAdapter
    Dim dtKABKTR As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable


    ' keine Ahnung ob ich die abwechselnd nehme.
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim cbKABMEK As New OdbcCommandBuilder

    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable

    Dim dtMEK As New DataTable
    Dim dtBOZ As New DataTable
    Dim daBOZ As New Odbc.OdbcDataAdapter

    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True

    Dim ma_1 As String = ""

    ''' <summary>
    ''' True until the first Paint has put focus on H_BLATT; while it is True, tsm_NORM_Click
    ''' returns at once, so L_HOLE_VG sets it False around its own reset click and back to True
    ''' afterwards.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Screen level: F7 on level 2 goes back to level 1 instead of closing the form, and F8 always
    ''' returns to level 1 after saving.
    ''' </summary>
    Dim ebene As Integer = 1

    Dim nicht_da_pr As Boolean = True

    Dim AKT_FELD As String = ""

    Dim P_SORT As String = ""

    Dim loe_projekt As String = ""

    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    ''' <summary>
    ''' Overwritten from the stored X_POS and Y_POS in L_HOLE_VG; an X_POS of 0 there means the form
    ''' opens centred on screen instead of at these coordinates.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim rsplitter As Integer = 0

    ''' <summary>
    ''' Row height stored under BLANZ_ZH; a stored 0 or an unreadable value falls back to 25.
    ''' </summary>
    Dim blanz_zh As Integer = 25

    Dim anz_kat As Integer = 0
    Dim blatt_1 As String = ""
    Dim LB_Blatt As String = ""

    ''' <summary>
    ''' Stored under GridShift and reset to 0 by tsm_NORM_Click; L_HOLE_VG lowers a stored value
    ''' above 0 by one before it clicks tsb_GSHIFT, so the value saved later is whatever GridShift
    ''' holds after that click.
    ''' </summary>
    Dim GridShift As Integer = 0


    ''' <summary>
    ''' Reads the settings row and applies it to the form; it must run before L_SETZE_VG, which
    ''' expects the row to exist already.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' The grid gets company, form name, user, the STANDARD layout and the connection string
        ' before any settings are read.
        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Me.Name
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As New Odbc.OdbcCommand
        Dim ROW As System.Data.DataRow

        Dim VOR As String

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            ' Keyed by form name and user, so every user keeps a separate settings row for each
            ' form.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives INSERT, UPDATE and DELETE from the SELECT above, so
            ' daKAVOR.Update can write the row back without handwritten SQL.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            VOR = ""
            ' Fill returns the number of rows it added; 0 means this user has no row for this form
            ' yet, so a default row is built and inserted.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                ROW = dtKAVOR.NewRow

                ' Each PutItemID adds one key and value to the VOR string; these are the values a
                ' first start uses, e.g. 1100 by 800 at X_POS 0, which opens the form centred.
                Call UFModule.PutItemID(VOR, "tsm_TT", "T")
                Call UFModule.PutItemID(VOR, "GRAD", "8")
                Call UFModule.PutItemID(VOR, "BLANZ_ZH", "25")
                Call UFModule.PutItemID(VOR, "PDF_QUER", "F")
                Call UFModule.PutItemID(VOR, "SCHWARZ_WEISS", "F")
                Call UFModule.PutItemID(VOR, "EXART_EXCEL", "T")
                Call UFModule.PutItemID(VOR, "EXART_PDF", "F")
                Call UFModule.PutItemID(VOR, "SPLITTER_VER", "538")
                Call UFModule.PutItemID(VOR, "X_POS", "0")
                Call UFModule.PutItemID(VOR, "Y_POS", "0")
                Call UFModule.PutItemID(VOR, "ME_X", "1100")
                Call UFModule.PutItemID(VOR, "ME_Y", "800")
                Call UFModule.PutItemID(VOR, "MERKER_MAX", "F")

                ROW("DRVOR") = VOR
                ROW("PROGRAMM") = Me.Name
                ROW("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(ROW)
                ' Inserting the default row at once means L_SETZE_VG later finds Rows(0) for this
                ' user.
                daKAVOR.Update(dtKAVOR)
            Else
                VOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized form ignores the stored size and position; otherwise the saved width,
            ' height and location are applied below.
            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else


                Dim ME_X As Integer = 1100
                Dim ME_Y As Integer = 800

                Try
                    ME_X = iBSInt(UFModule.GetItemID(VOR, "ME_X"))
                    ME_Y = iBSInt(UFModule.GetItemID(VOR, "ME_Y"))
                    ' Sizes below 200 are treated as unusable; a stored ME_X of 150 becomes 1100,
                    ' and a failure while reading either value resets both to 1100 by 800.
                    If ME_X < 200 Then
                        ME_X = 1100
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 800
                    End If
                Catch ex As Exception
                    ME_X = 1100
                    ME_Y = 800
                End Try

                X_POS = iBSInt(UFModule.GetItemID(VOR, "X_POS"))
                Y_POS = iBSInt(UFModule.GetItemID(VOR, "Y_POS"))
                ' Only X_POS is tested, so X_POS 0 with Y_POS 300 still centres the form and the
                ' stored Y is ignored.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            Dim screens = System.Windows.Forms.Screen.AllScreens
            Dim FENSTER_OK As Boolean = True
            Dim SCREEN_NAMEN As String = ""
            Dim WH As Integer
            Dim WB As Integer
            ' Each screen's own width and height are compared with the stored position, and the
            ' first screen that is too small stops the loop; with X_POS 2500, a 1920-pixel-wide
            ' screen marks the window as off-screen.
            For Each scr As System.Windows.Forms.Screen In screens
                SCREEN_NAMEN = SCREEN_NAMEN & scr.DeviceName
                WB = scr.Bounds.Width
                WH = scr.Bounds.Height
                If X_POS > WB Then
                    FENSTER_OK = False
                    Exit For
                End If
                If Y_POS > WH Then
                    FENSTER_OK = False
                    Exit For
                End If
            Next

            ' The reset runs while StartMerker is False so tsm_NORM_Click does not return early;
            ' it also saves via L_SETZE_VG, but the local VOR below still holds the values read
            ' before the reset.
            If FENSTER_OK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            ' The fallback also covers a missing BLANZ_ZH key, since iBSInt of that result is
            ' taken as 0 here.
            blanz_zh = iBSInt(UFModule.GetItemID(VOR, "BLANZ_ZH"))

            If blanz_zh = 0 Then
                blanz_zh = 25
            End If
            ' The key tsm_SUMME drives tsm_KSUMME; in this and the next blocks only a stored "T"
            ' checks the item, and a missing key or any other value unchecks it.
            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_SUMME")) = "" Then
                tsm_KSUMME.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_SUMME")) = "T" Then
                    tsm_KSUMME.Checked = True
                Else
                    tsm_KSUMME.Checked = False
                End If
            End If

            ' tsb_AKT and tsb_DAK are only hidden here; an unchecked tsm_KSUMME leaves their
            ' visibility as the designer set it.
            If tsm_KSUMME.Checked = True Then
                tsb_AKT.Visible = False
                tsb_DAK.Visible = False
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_GSUMME")) = "" Then
                tsm_GSUMME.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_GSUMME")) = "T" Then
                    tsm_GSUMME.Checked = True
                Else
                    tsm_GSUMME.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_MELDUNG")) = "" Then
                tsm_MELDUNG.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_MELDUNG")) = "T" Then
                    tsm_MELDUNG.Checked = True
                Else
                    tsm_MELDUNG.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the stored value is "T", not when the item is
                    ' merely unchecked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Unlike most keys, a missing tsm_TT counts as checked, matching the "T" written into
            ' a new default row.
            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' GRAD values 9 to 12 check the matching item; anything else, a missing key included,
            ' checks tsm_08, and the other items keep their current state.
            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' A missing EXART_EXCEL counts as checked, while a missing EXART_PDF below counts as
            ' unchecked.
            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(UFModule.GetItemID(VOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' iBSInt yields the GridShift count, and only values above 0 trigger the programmatic
            ' tsb_GSHIFT click.
            GridShift = iBSInt(UFModule.GetItemID(VOR, "GridShift"))

            If GridShift > 0 Then
                GridShift = GridShift - 1
                tsb_GSHIFT.PerformClick()
            End If

            Dim SPLITTER_VER As Integer = 0

            ' A stored 0 becomes 400; if setting SplitterDistance throws, 400 is used and the
            ' method leaves early, so the border style and the key colours below are not applied.
            Try
                SPLITTER_VER = iBSInt(UFModule.GetItemID(VOR, "SPLITTER_VER"))
                If SPLITTER_VER = 0 Then
                    SPLITTER_VER = 400
                End If
                Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER
            Catch ex As Exception
                Me.SPLITTER_VER.SplitterDistance = 400
                Exit Sub
            End Try
            Me.SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle


        Catch ex As Exception
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try


        ' These colours are applied only when everything above completed without an exception,
        ' since every catch in this method exits the sub.
        Me.F7.ForeColor = BAR_Global.F7_FARBE_V
        Me.F7.BackColor = BAR_Global.F7_FARBE_H
        Me.F8.ForeColor = BAR_Global.F8_FARBE_V
        Me.F8.BackColor = BAR_Global.F8_FARBE_H
        Me.F12.ForeColor = BAR_Global.F12_FARBE_V
        Me.F12.BackColor = BAR_Global.F12_FARBE_H
        Me.H_BLATT.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        Me.H_BLATT.Appearance.BackColor = BAR_Global.FARBE_WIF_H

    End Sub


    ''' <summary>
    ''' Writes the current window, splitter, grid and menu state into the existing settings row; the
    ''' key names must match those read in L_HOLE_VG.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New Odbc.OdbcCommand
        Dim ROW As System.Data.DataRow


        Dim VOR As String

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            VOR = ""


            ' Rows(0) must exist from L_HOLE_VG; with no row this throws and the catch below shows
            ' the error dialog instead.
            VOR = dtKAVOR.Rows(0).Item("DRVOR")
            ROW = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                Call UFModule.PutItemID(VOR, "MERKER_MAX", "T")
            Else
                Call UFModule.PutItemID(VOR, "MERKER_MAX", "F")
            End If

            ' For a minimized form RestoreBounds is saved, since Location then does not give the
            ' normal window position.
            If Me.WindowState = FormWindowState.Minimized Then
                Call UFModule.PutItemID(VOR, "X_POS", CStr(Me.RestoreBounds.X))
                Call UFModule.PutItemID(VOR, "Y_POS", CStr(Me.RestoreBounds.Y))
            Else
                Call UFModule.PutItemID(VOR, "X_POS", CStr(Me.Location.X))
                Call UFModule.PutItemID(VOR, "Y_POS", CStr(Me.Location.Y))
            End If
            ' Width and Height are saved even for a maximized or minimized form; on reload any
            ' value below 200 falls back to 1100 by 800.
            Call UFModule.PutItemID(VOR, "ME_X", CStr(Me.Width))
            Call UFModule.PutItemID(VOR, "ME_Y", CStr(Me.Height))

            Dim S_SPLITTER_VER As Integer = 0
            S_SPLITTER_VER = Me.SPLITTER_VER.SplitterDistance

            Call UFModule.PutItemID(VOR, "SPLITTER_VER", CStr(S_SPLITTER_VER))
            Call UFModule.PutItemID(VOR, "GridShift", CStr(GridShift))
            If Me.tsm_KSUMME.Checked = True Then
                Call UFModule.PutItemID(VOR, "tsm_SUMME", "T")
            Else
                Call UFModule.PutItemID(VOR, "tsm_SUMME", "F")
            End If
            If Me.tsm_GSUMME.Checked = True Then
                Call UFModule.PutItemID(VOR, "tsm_GSUMME", "T")
            Else
                Call UFModule.PutItemID(VOR, "tsm_GSUMME", "F")
            End If
            If Me.tsm_MELDUNG.Checked = True Then
                Call UFModule.PutItemID(VOR, "tsm_MELDUNG", "T")
            Else
                Call UFModule.PutItemID(VOR, "tsm_MELDUNG", "F")
            End If
            If Me.tsm_SCHRIST.Checked = True Then
                Call UFModule.PutItemID(VOR, "tsm_SCHRIST", "T")
            Else
                Call UFModule.PutItemID(VOR, "tsm_SCHRIST", "F")
            End If
            If Me.tsm_TT.Checked = True Then
                Call UFModule.PutItemID(VOR, "tsm_TT", "T")
            Else
                Call UFModule.PutItemID(VOR, "tsm_TT", "F")
            End If
            If Me.tsm_EXART_EXCEL.Checked = True Then
                Call UFModule.PutItemID(VOR, "EXART_EXCEL", "T")
            Else
                Call UFModule.PutItemID(VOR, "EXART_EXCEL", "F")
            End If
            If Me.tsm_SW.Checked = True Then
                Call UFModule.PutItemID(VOR, "SCHWARZ_WEISS", "T")
            Else
                Call UFModule.PutItemID(VOR, "SCHWARZ_WEISS", "F")
            End If
            If Me.tsm_EXART_PDF.Checked = True Then
                Call UFModule.PutItemID(VOR, "EXART_PDF", "T")
            Else
                Call UFModule.PutItemID(VOR, "EXART_PDF", "F")
            End If

            If Me.tsm_QUER.Checked = True Then
                Call UFModule.PutItemID(VOR, "PDF_QUER", "T")
            Else
                Call UFModule.PutItemID(VOR, "PDF_QUER", "F")
            End If


            ' The first checked item from 9 to 12 wins; if none is checked, 8 is written, matching
            ' the fallback in L_HOLE_VG.
            If Me.tsm_09.Checked = True Then
                Call UFModule.PutItemID(VOR, "GRAD", "9")
            ElseIf Me.tsm_10.Checked = True Then
                Call UFModule.PutItemID(VOR, "GRAD", "10")
            ElseIf Me.tsm_11.Checked = True Then
                Call UFModule.PutItemID(VOR, "GRAD", "11")
            ElseIf Me.tsm_12.Checked = True Then
                Call UFModule.PutItemID(VOR, "GRAD", "12")
            Else
                Call UFModule.PutItemID(VOR, "GRAD", "8")
            End If

            ' With no active row, reading its height throws and BLANZ_ZH keeps the value already
            ' in VOR.
            Try
                Call UFModule.PutItemID(VOR, "BLANZ_ZH", CStr(iBSInt(Me.BLANZ.ActiveRow.Height)))
            Catch ex As Exception
                Exit Try
            End Try

            ROW("DRVOR") = VOR
            ROW("PROGRAMM") = Me.Name
            ROW("BENUTZER") = AppVar.BENUTZER
            ' The row already exists, so Update sends the builder's UPDATE command for it.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception

            ' ASKText is built as keyed items: T0 to T5 hold the text lines and B0 to B5 the
            ' button captions, only T0 and B0 being filled here.
            ASKText = ""
            Call UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
            Call UFModule.PutItemID(ASKText, "T1", "")
            Call UFModule.PutItemID(ASKText, "T2", "")
            Call UFModule.PutItemID(ASKText, "T3", "")
            Call UFModule.PutItemID(ASKText, "T4", "")
            Call UFModule.PutItemID(ASKText, "T5", "")

            Call UFModule.PutItemID(ASKText, "B0", "OK")
            Call UFModule.PutItemID(ASKText, "B1", "")
            Call UFModule.PutItemID(ASKText, "B2", "")
            Call UFModule.PutItemID(ASKText, "B3", "")
            Call UFModule.PutItemID(ASKText, "B4", "")
            Call UFModule.PutItemID(ASKText, "B5", "")
            Call UFModule.PutItemID(ASKText, "BI", "F")
            ' DollarStatus is reset to 0 before ASK is called.
            DollarStatus = 0
            ASK()
        Finally


            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Flashes the F7 colour for 100 ms, then saves the settings while the controls are still
    ''' readable, and only afterwards disposes the form and closes both connections.
    ''' </summary>
    Private Sub KABBL310_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Me.F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        Me.F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABBL310_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABBL310_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    ''' <summary>
    ''' Same save-and-close order as the FormClosed handler, ending with an explicit Close.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs its body only on the first Paint: it focuses H_BLATT and clears StartMerker, which from
    ''' then on lets tsm_NORM_Click act.
    ''' </summary>
    Private Sub KABBL310_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If StartMerker = False Then
            Exit Sub
        End If
        Me.H_BLATT.Focus()
        StartMerker = False

    End Sub

    Public Sub New()

        InitializeComponent()

    End Sub


    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click

        Call Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click

        Call Process.Start("notepad.exe")


    End Sub

    ''' <summary>
    ''' After a 100 ms colour flash, level 2 is switched back to level 1 and redrawn through
    ''' L_SCHALTEN and L_ANZ; on level 1 the form closes, which saves settings through FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        Me.F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)


        Me.F7.BackColor = BAR_Global.F7_FARBE_H

        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()
            DollarStatus = 0
            Me.H_BLATT.Focus()
            Exit Sub

        End If
        Me.Close()


    End Sub
    ''' <summary>
    ''' Saves through L_SPEICHERN, then always returns to level 1 and refocuses H_BLATT.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        Me.F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()


        System.Threading.Thread.Sleep(100)
        Call L_SPEICHERN()

        Me.F8.BackColor = BAR_Global.F8_FARBE_H
        ebene = 1
        L_SCHALTEN()

        Me.H_BLATT.Focus()


    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub


    ''' <summary>
    ''' Deleting from the toolbar goes through the F12 click, so L_LOESCHEN is the single delete
    ''' path.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub


    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the form to 1100 by 800 at the desktop origin with a 538 splitter, puts the grid back
    ''' in the left panel and GB_KEY and GB_DAT in the right, clears GridShift and saves at once.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0
        Me.Width = 1100
        Me.Height = 800
        Me.SPLITTER_VER.SplitterDistance = 538
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        Me.SPLITTER_VER.Orientation = Orientation.Vertical
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.BLANZ)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KEY)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_DAT)
        GridShift = 0
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Shows the current position in the status text on every move.
    ''' </summary>
    Private Sub KABBL310_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

        Dim X As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & CStr(X) & " Y=" & CStr(y))
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Moves the grid to the cell above; the F6 handler below moves to the previous cell, both with
    ''' no Shift or Ctrl modifier.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Me.BLANZ.PerformAction(UltraGridAction.AboveCell, False, False)
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        Me.BLANZ.PerformAction(UltraGridAction.PrevCell, False, False)
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOESCHEN()

    End Sub

    ''' <summary>
    ''' The GRAD items act as a radio group: if this item is unchecked on entry it is only
    ''' re-checked and the menus reopen without reloading; otherwise the other four are cleared and
    ''' L_HOLE_BL reloads.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_HOLE_BL()

        ' Reopening both dropdowns keeps the Optionen and GRAD menus open after a selection.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_HOLE_BL()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_BL()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_BL()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_BL()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

End Class
