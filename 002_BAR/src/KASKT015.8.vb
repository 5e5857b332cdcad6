' Loads and saves this form's per-user settings and handles its window, menu and function-key
' events. L_HOLE_VG reads the KAVOR row matched by the form's Name and AppVar.BENUTZER, creating
' it with defaults on first use. It then restores the window bounds, the splitter position, the
' ktanz row height and the option menu checks from that row's DRVOR string. L_SETZE_VG writes the
' same keys back from the current control state; it runs on close and after tsm_NORM resets the
' layout. The field StartMerker is shared by loading, the first Paint and tsm_NORM_Click, and
' ebene decides whether F7 returns to level 1 or closes the form.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adapter for the settings table KAVOR. Each load and save sets its select command and the
    ''' insert, update and delete commands built from it, and dtKAVOR holds the fetched row.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKASKAT As New Odbc.OdbcDataAdapter
    Dim dtKASKAT As New DataTable
    Dim cbKASKAT As New Odbc.OdbcCommandBuilder

    Dim daKASMAT As New Odbc.OdbcDataAdapter
    Dim dtKASMAT As New DataTable

    Dim daKASGER As New Odbc.OdbcDataAdapter
    Dim dtKASGER As New DataTable

    Dim daKASLON As New Odbc.OdbcDataAdapter
    Dim dtKASLON As New DataTable

    Dim daKASTL As New Odbc.OdbcDataAdapter
    Dim dtKASTL As New DataTable

    Dim dtKAT As New DataTable
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    Dim ma_1 As String = ""
    ''' <summary>
    ''' True at startup until the first Paint clears it. While it is True, tsm_NORM_Click returns at
    ''' once, so the layout reset cannot run during startup unless the caller clears it first, as
    ''' the off-screen check in L_HOLE_VG does.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Screen level. F7 on level 2 returns to level 1 and on any other level closes the form; F8
    ''' always sets level 1 after saving.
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
    ''' Last stored top-left corner. X_POS = 0 means the form is centered on load. The initial 100
    ''' stays in place when the form opens maximized, because the stored values are then not read.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Row height for the ktanz grid, read from KTANZ_ZH with 25 as fallback.
    ''' </summary>
    Dim ktanz_zh As Integer = 25
    Dim anz_kat As Integer = 0

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads the user's settings row and applies it to the form. The KTANZ grid, the same control
    ''' as ktanz because VB names are case-insensitive, first receives firm, the form's Name, user,
    ''' layout name, connection string and layout flag.
    ''' </summary>
    Private Sub L_HOLE_VG()
        '*****************************************
        'Vorgaben aus der KAVOR  holen
        '*****************************************

        KTANZ.iBSFirma = AppVar.FIRMA
        KTANZ.iBSProgramm = Name

        KTANZ.iBSBenutzer = AppVar.BENUTZER
        KTANZ.iBSLayoutName = "STANDARD"
        KTANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KTANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' The row is keyed by the form's Name and the current user, so each user keeps
            ' separate settings per program.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the select;
            ' True makes it use column names as parameter names. They must exist before Update can
            ' write the new default row below.
            Dim _cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = _cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = _cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = _cbKAVOR.GetDeleteCommand(True)

            Dim _drvorKAVOR As String = ""

            ' A Fill that returns 0 means no row was found. The defaults are then built into a new
            ' DRVOR string, stored with PROGRAMM and BENUTZER and saved at once, so L_SETZE_VG
            ' later finds row 0.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim neuZeileKAVOR As DataRow = dtKAVOR.NewRow()
                '1.) Neue Zeile füllen
                PutItemID(_drvorKAVOR, "tsm_TT", "T") 'T oder F (Welcher Button)
                PutItemID(_drvorKAVOR, "GRAD", "8") 'Standard 8
                PutItemID(_drvorKAVOR, "KTANZ_ZH", "25") 'zeilenhenöhe ktanz (vorauswahl 25= 1 Zeile)
                PutItemID(_drvorKAVOR, "PDF_QUER", "F")
                PutItemID(_drvorKAVOR, "SCHWARZ_WEISS", "F")
                PutItemID(_drvorKAVOR, "EXART_EXCEL", "T")
                PutItemID(_drvorKAVOR, "EXART_PDF", "F")
                PutItemID(_drvorKAVOR, "SPLITTER_VER", "400") 'Letzte Position des SPLITTER_VER

                PutItemID(_drvorKAVOR, "X_POS", "0") 'X-Position , die beim letzten Schließen Links oben im Formular stand
                PutItemID(_drvorKAVOR, "Y_POS", "0") 'Y-Position , die beim letzten Schließen Links oben im Formular stand
                PutItemID(_drvorKAVOR, "ME_X", "1000") 'Breite des Formulars
                PutItemID(_drvorKAVOR, "ME_Y", "750") 'Höhe des Formulars
                PutItemID(_drvorKAVOR, "MERKER_MAX", "F") 'war die letzte Größe Maximiert oder nicht?

                neuZeileKAVOR("DRVOR") = _drvorKAVOR
                neuZeileKAVOR("PROGRAMM") = Name
                neuZeileKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neuZeileKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row supplies its stored settings string unchanged.
                _drvorKAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            'Erst Position und Größe wiederherstellen, weil diese CheckChanged-Events Grid_Change auslösen, wenn nicht aus!
            If iBSStr(GetItemID(_drvorKAVOR, "MERKER_MAX")) = "T" Then
                ' A maximized window skips every stored size and position value, so X_POS and
                ' Y_POS keep their field values.
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x As Integer = 1000
                Dim me_y As Integer = 750
                Try
                    me_x = iBSInt(GetItemID(_drvorKAVOR, "ME_X"))
                    me_y = iBSInt(GetItemID(_drvorKAVOR, "ME_Y"))
                    ' Sizes under 200 pixels count as invalid: a stored ME_X of 150 becomes 1000
                    ' and an ME_Y of 120 becomes 750. A read error gives the same defaults.
                    If me_x < 200 Then me_x = 1000
                    If me_y < 200 Then me_y = 750
                Catch ex As Exception
                    me_x = 1000
                    me_y = 750
                End Try

                X_POS = iBSInt(GetItemID(_drvorKAVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(_drvorKAVOR, "Y_POS"))
                ' X_POS = 0, the value written for a new row and by tsm_NORM, centers the form.
                ' Otherwise the corner and size are applied together: X_POS 300, Y_POS 200, ME_X
                ' 1200, ME_Y 800 places the form at 300,200 with a size of 1200 x 800.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If

            End If

            Dim mainscreen As Screen() = Screen.AllScreens
            Dim alleInOrdnung As Boolean = False
            Dim _Test As String = ""
            Dim B As Integer
            Dim H As Integer

            ' Each screen's bounds on the desktop are tested; the position is valid unless it lies
            ' past the right or bottom edge of every screen, which resets the form to the standard
            ' size.
            For Each s As Screen In mainscreen
                _Test &= s.DeviceName
                B = s.Bounds.Width
                H = s.Bounds.Height
                ' Only the right and bottom edges are compared. Example: with one screen whose
                ' bounds are 0,0,1920,1080, a stored X_POS of 2500 fails the test and triggers the
                ' reset below, while X_POS 1500 passes.
                If X_POS <= s.Bounds.Right AndAlso Y_POS <= s.Bounds.Bottom Then
                    alleInOrdnung = True
                    Exit For
                End If

            Next s
            ' StartMerker is cleared for the call because tsm_NORM_Click returns at once while it
            ' is True. It is set back afterwards so the first Paint still focuses H_NUMMER. The
            ' reset also saves the new layout through L_SETZE_VG.
            If Not alleInOrdnung Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'Zeilenhöhe ktanz
            'vorauswahl 25= 1 Zeile)
            '1 Zeilen=  21
            '2 Zeilen=  39
            '3 Zeilen=  57
            '4 Zeilen=  75
            '5 Zeilen=  93

            ktanz_zh = iBSInt(GetItemID(_drvorKAVOR, "KTANZ_ZH"))
            ' A stored 0 falls back to the one-line height of 25.
            If ktanz_zh = 0 Then ktanz_zh = 25

            '*******************************************
            'Die Optionen aus dem Untermenue  sichern
            '*******************************************
            '1.)  Schriftdruck   (  ON / OFF  also (x oder ' ')
            'Wenn leer dann immer False
            If iBSStr(GetItemID(_drvorKAVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                ' L_SCHRIST runs only when the option is restored as on; the other branches set
                ' the check mark alone.
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            '2.) Tonabfolge       ( im gleichen Programm  ON / OFF)
            'Wenn leer dann immer False
            If iBSStr(GetItemID(_drvorKAVOR, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "tsm_TON")) = "T" Then
                tsm_TON.Checked = True
            Else
                tsm_TON.Checked = False
            End If

            '3.) PDF-Zwischendatei
            'Wenn leer dann immer True
            If iBSStr(GetItemID(_drvorKAVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "tsm_TT")) = "T" Then
                tsm_TT.Checked = True
            Else
                tsm_TT.Checked = False
            End If

            '4.) PDF quer
            'Wenn leer dann immer False
            If iBSStr(GetItemID(_drvorKAVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "PDF_QUER")) = "T" Then
                tsm_QUER.Checked = True
            Else
                tsm_QUER.Checked = False
            End If

            '5.) Gradien     (Prozent )
            'Wenn leer dann immer 8 %
            If iBSStr(GetItemID(_drvorKAVOR, "GRAD")) = "9" Then
                ' Only the matching GRAD item is checked here, and the others are not cleared. Any
                ' value other than 9 to 12, including empty or 8, checks tsm_08.
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            '6.) Schwarz/Weiss
            'Wenn leer dann immer False
            If iBSStr(GetItemID(_drvorKAVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "SCHWARZ_WEISS")) = "T" Then
                tsm_SW.Checked = True
            Else
                tsm_SW.Checked = False
            End If


            '7.) EXARTEXCEL
            'Wenn leer dann immer True
            If iBSStr(GetItemID(_drvorKAVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "EXART_EXCEL")) = "T" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                tsm_EXART_EXCEL.Checked = False
            End If

            '7.) EXARTPDF
            'Wenn leer dann immer False

            If iBSStr(GetItemID(_drvorKAVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            ElseIf iBSStr(GetItemID(_drvorKAVOR, "EXART_PDF")) = "T" Then
                tsm_EXART_PDF.Checked = True
            Else
                tsm_EXART_PDF.Checked = False
            End If

            Dim sp As Integer = 0
            Try
                ' A stored 0 gives 400. If assigning the distance throws, 400 is set and the
                ' method returns early, so the border style and the key colors below are not
                ' applied. The outer Catch returns the same way, and Finally still disposes the
                ' command.
                sp = iBSInt(GetItemID(_drvorKAVOR, "SPLITTER_VER"))
                If sp = 0 Then   'Das ist die letzte Position des Splitter_VER
                    sp = 400
                End If
                SPLITTER_VER.SplitterDistance = sp
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400
                Exit Sub
            End Try


            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If

        End Try

        ' The function keys and H_NUMMER take their colors from the shared color values. This part
        ' runs only when loading got through the Try block without an early return.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H


    End Sub
    ''' <summary>
    ''' Writes the current form state back into the DRVOR string of the user's KAVOR row and saves
    ''' it. It reads row 0, so it relies on L_HOLE_VG having created that row on first use. Any
    ''' error shows a one-button message through ASK instead of being passed on.
    ''' </summary>
    Private Sub L_SETZE_VG()
        '***************************************************
        'die letzten Optionen in der Datei KAVOR  sichern
        '***************************************************

        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim _cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = _cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = _cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = _cbKAVOR.GetDeleteCommand(True)

            Dim _drvorKAVOR As String = ""

            _drvorKAVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim _KAVOR As DataRow = dtKAVOR.Rows(0)
            '1.) Groeße des Fensters speichern
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(_drvorKAVOR, "MERKER_MAX", "T")
            Else
                PutItemID(_drvorKAVOR, "MERKER_MAX", "F")
            End If

            ' The location and size are stored even when maximized; on the next load MERKER_MAX
            ' wins and they are not applied.
            ' When minimized, the restore bounds are stored instead of the minimized position.
            Dim _bounds As Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            ' Integer values go straight into PutItemID; L_HOLE_VG reads them back with iBSInt.
            PutItemID(_drvorKAVOR, "X_POS", _bounds.X)
            PutItemID(_drvorKAVOR, "Y_POS", _bounds.Y)
            PutItemID(_drvorKAVOR, "ME_X", _bounds.Width)
            PutItemID(_drvorKAVOR, "ME_Y", _bounds.Height)

            Dim sp As Integer = 0
            ' The current splitter distance is stored for L_HOLE_VG to restore. A value of 0 would
            ' be replaced by 400 on load.
            sp = SPLITTER_VER.SplitterDistance
            PutItemID(_drvorKAVOR, "SPLITTER_VER", sp)

            '2.) Die Optionen aus dem Untermenue  sichern
            '*******************************************
            '1.)  Schriftdruck   (  ON / OFF  also (x oder ' ')
            If tsm_SCHRIST.Checked Then
                PutItemID(_drvorKAVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(_drvorKAVOR, "tsm_SCHRIST", "F")
            End If
            '2.) Tonabfolge       ( im gleichen Programm  ON / OFF)
            If tsm_TON.Checked Then
                PutItemID(_drvorKAVOR, "tsm_TON", "T")
            Else
                PutItemID(_drvorKAVOR, "tsm_TON", "F")
            End If
            '3.) PDF-Zwischendatei sichern
            If tsm_TT.Checked Then
                PutItemID(_drvorKAVOR, "tsm_TT", "T")
            Else
                PutItemID(_drvorKAVOR, "tsm_TT", "F")
            End If
            '6.) EXCEL
            If tsm_EXART_EXCEL.Checked Then
                PutItemID(_drvorKAVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(_drvorKAVOR, "EXART_EXCEL", "F")
            End If
            '6.) Schwarz/Weiss
            If tsm_SW.Checked Then
                PutItemID(_drvorKAVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(_drvorKAVOR, "SCHWARZ_WEISS", "F")
            End If
            '7.) PDF
            If tsm_EXART_PDF.Checked Then
                PutItemID(_drvorKAVOR, "EXART_PDF", "T")
            Else
                PutItemID(_drvorKAVOR, "EXART_PDF", "F")
            End If


            If tsm_QUER.Checked Then
                PutItemID(_drvorKAVOR, "PDF_QUER", "T")
            Else
                PutItemID(_drvorKAVOR, "PDF_QUER", "F")
            End If
            '4.) Gradien    (8 - 12  Prozent Default 8)
            If tsm_09.Checked Then
                PutItemID(_drvorKAVOR, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                PutItemID(_drvorKAVOR, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                PutItemID(_drvorKAVOR, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                PutItemID(_drvorKAVOR, "GRAD", "12")
            Else
                PutItemID(_drvorKAVOR, "GRAD", "8")
            End If

            '6.) KTANZ_ZH
            Try
                ' The height comes from the grid's active row. With no active row the exception is
                ' swallowed, and the previous KTANZ_ZH value stays in the string.
                PutItemID(_drvorKAVOR, "KTANZ_ZH", iBSInt(ktanz.ActiveRow.Height))
            Catch ex As Exception
            End Try


            ' PROGRAMM and BENUTZER are written again with their current values. Update then sends
            ' the changed row through the generated update command.
            _KAVOR.Item("DRVOR") = _drvorKAVOR
            _KAVOR.Item("PROGRAMM") = Name
            _KAVOR.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' ASKText is rebuilt from empty: T0 holds the message, T1 to T5 and B1 to B5 are
            ' blank, and B0 is the only button. DollarStatus is reset before ASK shows the
            ' message.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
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
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Cycles the BEZ font through 10, 12 and 8 points, and the button text names the size the next
    ''' click applies. Example: with the text Font 10, a click sets 10 point and changes the text to
    ''' Font 12. Any other text falls through to 8.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click
        If B_FONT.Text = "Font 10" Then
            BEZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            BEZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            BEZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub


    Private Sub KASKT015_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' When VerboteneVarianten contains 015, nothing is saved or closed here. Otherwise the end
        ' tone plays if enabled, F7 flashes for 100 ms, the settings are saved, and the form is
        ' disposed and both connections closed.
        If Not BAR_Global.VerboteneVarianten.IndexOf("015") < 0 Then
            '015.1 schliessen ist gesperrt und kommt schon gar nicht bis in diese Routine!
        Else
            If tsm_TON.Checked Then KASOUT.SOUND(TonProgrammEnde, 1000)
            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H


            ' Saving comes before Dispose, while the controls still hold their values.
            L_SETZE_VG()

            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If
        ' In both branches a non-modal form reports its end, by name, to the menu.
        If Not Me.Modal Then If AppVar.MENU IsNot Nothing Then AppVar.MENU.PGMEnde(Me.Name)
    End Sub

    Private Sub KASKT015_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASKT015_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Saves the settings, disposes the form, closes both connections and then calls Close, in that
    ''' order.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()
    End Sub

    Private Sub KASKT015_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' The first Paint after startup focuses H_NUMMER and clears StartMerker, which from then on
    ''' lets tsm_NORM_Click run.
    ''' </summary>
    Private Sub KASKT015_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        H_NUMMER.Focus()
        StartMerker = False
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' F7 flashes for 200 ms. On level 2 it returns to level 1, rebuilds the view through
    ''' L_SCHALTEN and L_ANZ and resets DollarStatus; otherwise it closes the form, which runs the
    ''' FormClosed handler.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()

            DollarStatus = 0
            H_NUMMER.Focus()
        Else

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' F8 saves through L_SPEICHERN and then always returns to level 1 before L_SCHALTEN runs.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        L_SPEICHERN()
        ebene = 1

        L_SCHALTEN()

        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar delete button runs F12's click handler, which calls L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the layout to 1000 x 750 at the desktop's top-left corner with splitter 400 and saves
    ''' it at once. Because X_POS = 0 is stored, the next load centers the form.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1000
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 400
        ' WindowState is set to Normal first so the form leaves the maximized or minimized state
        ' before the bounds are applied.
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Each move shows the new corner in the status text, for example X=300 Y=200.
    ''' </summary>
    Private Sub KASKT015_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        iBS_SetStatusText("X=" & x & " Y=" & y)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' F5 and F6 delete the selected rows and add a new row in the ktanz grid. Both act as if
    ''' neither Shift nor Ctrl were held.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        'F5 DEL_ROW
        ktanz.PerformAction(UltraGridAction.DeleteRows, False, False)
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        ' F6 ADD_ROW +++++++++++++++++
        ktanz.PerformAction(UltraGridAction.AddRow, False, False)

    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub


    ''' <summary>
    ''' The GRAD items act as a single choice. If the click left tsm_08 unchecked, it is checked
    ''' again and the menus reopen. Otherwise the other four items are cleared, L_HOLE_KT is called
    ''' and the menus reopen so the new choice stays visible.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_08_Click, for the value 9.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_08_Click, for the value 10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_08_Click, for the value 11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_08_Click, for the value 12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_KT()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The export entry's text is set from the two export-type checks each time the mouse enters
    ''' the menu. If neither is checked, the text stays as it was.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            'Exceldruck und PDF-Druck
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' Toolbar button that runs B_EXCEL's click handler.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        B_EXCEL.PerformClick()

    End Sub
End Class
