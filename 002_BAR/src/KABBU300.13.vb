' Event handlers of the KABBU300 form for keyboard navigation and field highlighting, menu
' commands, button hover effects and a lookup of a single invoice number. Arrow and Enter keys
' move focus along a fixed chain: BELEGKREIS_TS, FIRMA, BUMO, CB_BUTE, CB_KTX, then F8. Delete in
' any field of that chain, and in NUR_RNR, clicks F7. Enter handlers set the active colors and a
' status text, and Leave handlers restore the display colors and clear it. The info menu builds
' PROGRAMM_INFO from the KAVOR settings table before it opens an ANZINFO window. Leaving NUR_RNR
' checks the number against KABRKO and rebuilds dtRKO as the data source of the RKANZ grid.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports CYLARIA.ENTW.iBS.iBSuMaskEdit
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27

Imports vb = Microsoft.VisualBasic


Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TEXT_EDITOR"

    ''' <summary>
    ''' When the document-circle field loses focus it is repainted in the display colors, and its
    ''' value is written back as the result of ibsint.
    ''' </summary>
    Private Sub BELEGKREIS_TS_Leave(sender As Object, e As EventArgs) Handles BELEGKREIS_TS.Leave

        ' The default is applied before the conversion, so an empty field is replaced by
        ' R_Belegart instead of being converted as an empty value.
        If BELEGKREIS_TS.Value = "" Then BELEGKREIS_TS.Value = R_Belegart

        BELEGKREIS_TS.Appearance.ForeColor = FARBE_ANZ_V                 '   Farbe blau --> für Infofeld
        BELEGKREIS_TS.Appearance.BackColor = FARBE_ANZ_H                 '   Farbe hellblau

        ' Refresh repaints the form at once, so the cleared status text and the new colors show
        ' before any further work runs.
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' The conversion comes last, so the field holds ibsint's result of either the typed value
        ' or the R_Belegart default.
        BELEGKREIS_TS.Value = ibsint(BELEGKREIS_TS.Value)

    End Sub

    Private Sub FIRMA_Enter(sender As Object, e As EventArgs) Handles FIRMA.Enter

        FIRMA.Appearance.ForeColor = FARBE_AKT_V    '   Farbe schwarz
        FIRMA.Appearance.BackColor = FARBE_AKT_H    '   Farbe hellgrau
        Me.iBS_SetStatusText("Buchungsfirma")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to BELEGKREIS_TS, while Down and Enter both advance to BUMO. The other listed
    ''' keys have empty branches, so they fall through with no action.
    ''' </summary>
    Private Sub FIRMA_KeyDown(sender As Object, e As KeyEventArgs) Handles FIRMA.KeyDown
        Select Case e.KeyValue
            Case Is = 38    'Pfeil auf
                BELEGKREIS_TS.Focus()
            Case Is = 40    'Pfeil ab
                BUMO.Focus()
            Case Is = 39    'Pfeil rechts
            Case Is = 37    'Pfeil links
            Case Is = 34    'Bildunten
            Case Is = 36    'Pos 1
            Case Is = 13    'Enter
                BUMO.Focus()
            Case Is = 127   'Entf
                ' PerformClick runs F7's Click handler as if the button had been pressed. Every
                ' field in the navigation chain uses this for Delete.
                F7.PerformClick()
            Case Is = 35    'Ende
        End Select
    End Sub

    Private Sub FIRMA_Leave(sender As Object, e As EventArgs) Handles FIRMA.Leave

        FIRMA.Appearance.ForeColor = FARBE_WIF_V     '   Farbe blau
        FIRMA.Appearance.BackColor = FARBE_WIF_H     '   Farbe hellblau
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' Like BELEGKREIS_TS, the company number is passed through ibsint after recoloring, so
        ' later code reads the converted value.
        FIRMA.Value = ibsint(FIRMA.Value)

    End Sub

#End Region

#Region "DATE_EDITOR"

    Private Sub BUMO_Enter(sender As Object, e As EventArgs) Handles BUMO.Enter

        BUMO.Appearance.ForeColor = FARBE_AKT_V    '   Farbe schwarz
        BUMO.Appearance.BackColor = FARBE_AKT_H    '   Farbe hellgrau
        Me.iBS_SetStatusText("Buchungsmonat")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up goes back to FIRMA, while Down and Enter move on to the first checkbox, CB_BUTE.
    ''' </summary>
    Private Sub BUMO_KeyDown(sender As Object, e As KeyEventArgs) Handles BUMO.KeyDown
        Select Case e.KeyValue
            Case Is = 38    'Pfeil auf
                FIRMA.Focus()
            Case Is = 40    'Pfeil ab
                CB_BUTE.Focus()
            Case Is = 39    'Pfeil rechts
            Case Is = 37    'Pfeil links
            Case Is = 34    'Bildunten
            Case Is = 36    'Pos 1
            Case Is = 13    'Enter
                CB_BUTE.Focus()
            Case Is = 127   'Entf
                F7.PerformClick()
            Case Is = 35    'Ende
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the two text fields, the month field is only recolored on leave; its value is not
    ''' rewritten.
    ''' </summary>
    Private Sub BUMO_Leave(sender As Object, e As EventArgs) Handles BUMO.Leave

        BUMO.Appearance.ForeColor = FARBE_WIF_V     '   Farbe blau
        BUMO.Appearance.BackColor = FARBE_WIF_H     '   Farbe hellblau
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

#End Region

#Region "Checkboxen"

    ''' <summary>
    ''' The checkboxes get no color change; on focus only the status line explains which invoice
    ''' field supplies the booking text.
    ''' </summary>
    Private Sub CB_BUTE_Enter(sender As Object, e As EventArgs) Handles CB_BUTE.Enter
        Me.iBS_SetStatusText("Aktiviert: Der Buchungstext wird aus dem Feld 'Bearbeitung' der Rechnung übernommen. Nicht aktiviert: Der Buchungstext wird aus dem Feld 'Betrefftext' der Rechnung übernommen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to BUMO, while Down and Enter move to CB_KTX.
    ''' </summary>
    Private Sub CB_BUTE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BUTE.KeyDown
        Select Case e.KeyValue
            Case Is = 38    'Pfeil auf
                BUMO.Focus()
            Case Is = 40    'Pfeil ab
                CB_KTX.Focus()
            Case Is = 39    'Pfeil rechts
            Case Is = 37    'Pfeil links
            Case Is = 34    'Bildunten
            Case Is = 36    'Pos 1
            Case Is = 13    'Enter
                CB_KTX.Focus()
            Case Is = 127   'Entf
                F7.PerformClick()
            Case Is = 35    'Ende
        End Select
    End Sub

    Private Sub CB_BUTE_Leave(sender As Object, e As EventArgs) Handles CB_BUTE.Leave
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub CB_KTX_Enter(sender As Object, e As EventArgs) Handles CB_KTX.Enter
        Me.iBS_SetStatusText("Aktiviert: Es wird  kein Buchungstext übergeben.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down moves on to the F8 button. Up and Enter both return to CB_BUTE.
    ''' </summary>
    Private Sub CB_KTX_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KTX.KeyDown
        Select Case e.KeyValue
            Case Is = 38    'Pfeil auf
                CB_BUTE.Focus()
            Case Is = 40    'Pfeil ab
                F8.Focus()
            Case Is = 39    'Pfeil rechts
            Case Is = 37    'Pfeil links
            Case Is = 34    'Bildunten
            Case Is = 36    'Pos 1
            Case Is = 13    'Enter
                CB_BUTE.Focus()
            Case Is = 127   'Entf
                F7.PerformClick()
            Case Is = 35    'Ende
        End Select
    End Sub

    Private Sub CB_KTX_Leave(sender As Object, e As EventArgs) Handles CB_KTX.Leave
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region


#Region "MenüsMenüs"

    ''' <summary>
    ''' The menu item only delegates to KAS111_FASTVIEWER_CLIENT and does no work of its own.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR to find the INFO directory, combines it with the
    ''' program name into PROGRAMM_INFO, and then opens an ANZINFO window. If no settings row
    ''' exists, a dialog is shown and the window is not opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        '-------------------------- Holen des Verzeichnis für die INFO.TXT Datei ------------------------------
        '------------------------------------------------------------------------------------------------------
        '------------------------------------------------------------------------------------------------------

        Dim sCommand As New Odbc.OdbcCommand                                    '   In der KAVOR wird nach dem Verzeichnis für
        ' The Using block below disposes the command when the lookup finishes, whether it succeeds
        ' or throws.
        sCommand.Parameters.Clear()                                             '   die Konfigurationsdateien gesucht
        Using sCommand
            Try
                With sCommand
                    .Connection = cnnPGMKAIBS
                    ' ODBC binds ? placeholders by position, so the parameters must be added in
                    ' the order PROGRAMM, BENUTZER; their names do not matter for binding.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                    .CommandType = CommandType.Text
                End With
                ' daKAVOR and dtKAVOR are form-level objects shared with other code. The table is
                ' cleared first because Fill adds rows to the rows already in the table.
                daKAVOR.SelectCommand = sCommand
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim DRVOR As String = ""
                ' The dialog is built as a key-value string through PutItemID: T0 to T5 hold the
                ' text lines and B0 to B5 the button captions, here a single OK. BI is set to "W",
                ' while the invoice checks below use "F". DollarStatus is reset to 0 before ASK is
                ' called.
                If dtKAVOR.Rows.Count = 0 Then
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                Else
                    ' Only the first matching row is used; DRVOR is itself a key-value string from
                    ' which the INFO entry is read below.
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                End If

                Dim temp_2() As String                                          '   Wert des INFO Files aus den globalen
                ' Only the part of the window title before the first "[" is used. For a title
                ' "KABBU300 [x]" this gives "KABBU300", so PROGRAMM_INFO becomes "<INFO
                ' directory>\KABBU300". A title without "[" is used whole, because Split then
                ' returns the full string as element 0.
                temp_2 = Me.Text.Split("[")                                     '   Einstellungen lesen: Programm ....... [ ]
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim() + "\" + iBSStr(temp_2(0)).Trim()

            Catch ex As Exception

            End Try
        End Using

        ' The window is made an owned form of this form and is shown modelessly with the same
        ' title, so it closes together with this form.
        Dim Anzeige As New ANZINFO
        Me.AddOwnedForm(Anzeige)
        Anzeige.ShowInTaskbar = True
        Anzeige.Text = Me.Text
        Try
            Anzeige.Show()
            Anzeige.Activate()
        Catch ex As Exception
            ' A display failure is passed with the current stack trace to GL.Fehlermeldung; the
            ' created object is not used afterward.
            Dim st As New StackTrace
            Dim F = New GL.Fehlermeldung(st, ex, False, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Choosing an export type reopens the tsm_EXART drop-down, so the menu is visible again right
    ''' after the click.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The same pattern applies here: clicking the item reopens the options menu.
    ''' </summary>
    Private Sub tsm_KTR_Click(sender As Object, e As EventArgs) Handles tsm_KTR.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both share the layout code in
    ''' tsm_NORM_Click.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' The form-level x_pos and y_pos are reset to 0, and the form is placed at the top-left of the
    ''' desktop with a fixed size of 1010 by 857 pixels, in the normal window state.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.SetDesktopBounds(x_pos, y_pos, 1010, 857)
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' While StartMerker is True, check changes are ignored, so L_SCHRIST runs only for changes
    ''' made when the flag is off. Afterward the options menu is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region


#Region "Button MouseEvent"

    ''' <summary>
    ''' On hover the button gets the FTAbs color and a bold 8-point font of family FTAfx, and it
    ''' also takes the focus, so Enter acts on it. MouseLeave restores the colors and the font, but
    ''' not the focus.
    ''' </summary>
    Private Sub B_ALL_MouseEnter(sender As Object, e As EventArgs) Handles B_ALL.MouseEnter
        B_ALL.ForeColor = FTAbs
        B_ALL.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        B_ALL.Focus()

    End Sub

    Private Sub B_ALL_MouseLeave(sender As Object, e As EventArgs) Handles B_ALL.MouseLeave
        B_ALL.ForeColor = FTAbi
        B_ALL.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Same hover pattern as B_ALL, with its own MouseLeave restoring FTAbi and FTAf0.
    ''' </summary>
    Private Sub B_DEM_MouseEnter(sender As Object, e As EventArgs) Handles B_DEM.MouseEnter
        B_DEM.ForeColor = FTAbs
        B_DEM.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        B_DEM.Focus()

    End Sub

    Private Sub B_DEM_MouseLeave(sender As Object, e As EventArgs) Handles B_DEM.MouseLeave
        B_DEM.ForeColor = FTAbi
        B_DEM.Font = FTAf0


    End Sub

    ''' <summary>
    ''' F7 uses the same hover pattern; it is also the target of every Delete key and of the Ende
    ''' menu item.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    ''' <summary>
    ''' F8 uses the same hover pattern. It is also where CB_KTX and NUR_RNR send the focus with the
    ''' arrow and Enter keys.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0


    End Sub
#End Region

    ''' <summary>
    ''' The menu command does nothing itself and only clicks F7, so it behaves exactly like that
    ''' button.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' The second info entry forwards to tsm_INFO, so both run the same settings lookup.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub

    ''' <summary>
    ''' Each of these four handlers opens the same fixed web address with Process.Start; the last
    ''' one also handles tsm_I_Beck.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Galdavel_Click(sender As Object, e As EventArgs) Handles tsm_I_Galdavel.Click, tsm_I_Beck.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    ''' <summary>
    ''' Entering the single-invoice field highlights it and tells the user that only the invoice
    ''' entered here will be booked.
    ''' </summary>
    Private Sub NUR_RNR_Enter(sender As Object, e As EventArgs) Handles NUR_RNR.Enter
        NUR_RNR.Appearance.ForeColor = FARBE_AKT_V    '   Farbe schwarz
        NUR_RNR.Appearance.BackColor = FARBE_AKT_H    '   Farbe hellgrau
        Me.iBS_SetStatusText("Rechnungsnummer eingeben und mit Enter bestätigen. Gebucht wird dann nur diese hier eingegebene Rechnung!")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter all move the focus to F8. Leaving the field this way fires NUR_RNR_Leave,
    ''' which runs the invoice lookup.
    ''' </summary>
    Private Sub NUR_RNR_KeyDown(sender As Object, e As KeyEventArgs) Handles NUR_RNR.KeyDown
        Select Case e.KeyValue
            Case Is = 38    'Pfeil auf
                F8.Focus()
            Case Is = 40    'Pfeil ab
                F8.Focus()
            Case Is = 39    'Pfeil rechts
            Case Is = 37    'Pfeil links
            Case Is = 34    'Bildunten
            Case Is = 36    'Pos 1
            Case Is = 13    'Enter
                F8.Focus()
            Case Is = 127   'Entf
                F7.PerformClick()
            Case Is = 35    'Ende
        End Select
    End Sub

    ''' <summary>
    ''' After recoloring, a non-blank number is looked up in KABRKO. Three checks can reject it;
    ''' each shows a dialog, puts the focus back on NUR_RNR and exits, so leaving the field again
    ''' repeats the check. A number that passes replaces the grid contents with the matching rows.
    ''' </summary>
    Private Sub NUR_RNR_Leave(sender As Object, e As EventArgs) Handles NUR_RNR.Leave
        NUR_RNR.Appearance.ForeColor = FARBE_WIF_V     '   Farbe blau
        NUR_RNR.Appearance.BackColor = FARBE_WIF_H     '   Farbe hellblau
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' A blank or whitespace-only entry does no lookup and leaves the grid as it is.
        If iBSStr(NUR_RNR.Value).Trim = "" Then
            Exit Sub
        End If

        Dim sCommand As New Odbc.OdbcCommand

        sCommand.Parameters.Clear()
        With sCommand
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
            ' The company filter comes from ALF_FNR, not from the FIRMA field on this form, and
            ' TYP is fixed to "R".
            .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            .Parameters.Add("TYP", OdbcType.Char).Value = "R"
            .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(NUR_RNR.Value).Trim()
            .CommandType = CommandType.Text
        End With
        daKABRKO.SelectCommand = sCommand
        ' A new DataTable replaces dtKABRKO instead of being cleared, so no rows from an earlier
        ' lookup can remain in it.
        dtKABRKO = New DataTable
        daKABRKO.Fill(dtKABRKO)

        '                                                                       T E S T E N    O B    D A T E N

        If dtKABRKO.Rows.Count = 0 Then
            ' No row was found: an error dialog names the number, and the method exits.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Rechnung '" & iBSStr(NUR_RNR.Value).Trim() & "' existiert nicht!")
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
            NUR_RNR.Focus()
            Exit Sub
        End If
        ' The number matches several rows: the dialog also shows how many, for example "Anzahl =
        ' 2", and nothing is loaded.
        If dtKABRKO.Rows.Count > 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Unter der Rechnungsnummer '" & iBSStr(NUR_RNR.Value).Trim() & "' existieren mehrere Rechnungen?!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anzahl = " & dtKABRKO.Rows.Count)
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
            NUR_RNR.Focus()
            Exit Sub
        End If
        ' The earlier exits mean exactly one row remains here, so Rows(0) exists. The row passes
        ' only if its trimmed KZ equals "D"; otherwise the dialog shows the current value.
        If dtKABRKO.Rows.Count = 1 And iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim <> "D" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Rechnung '" & iBSStr(NUR_RNR.Value).Trim() & "' hat das falsche Kennzeichen (=D)!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Aktuelles Kennzeichen = " & iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim)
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
            NUR_RNR.Focus()
            Exit Sub
        End If

        '                                                                       E I N L E S E N    R E C H N U N G

        RKANZ.DataSource = Nothing
        ' The grid was unbound on the line above. The rows and the columns of dtRKO are then both
        ' dropped and defined again, so the grid gets a fresh schema when it is rebound at the
        ' end.
        dtRKO.Clear()
        dtRKO.Columns.Clear()
        ' DRUK is the only Boolean column and is filled from Schalter. The amount (RSUM) and date
        ' (RDAT) are stored as display strings, while RDAN keeps the real Date and JAHR and BKR_
        ' stay integers.
        dtRKO.Columns.Add("DRUK", GetType(Boolean))
        dtRKO.Columns.Add("RENR", GetType(String))
        dtRKO.Columns.Add("AG01", GetType(String))
        dtRKO.Columns.Add("KDNR", GetType(String))
        dtRKO.Columns.Add("TE01", GetType(String))
        dtRKO.Columns.Add("KONR", GetType(String))
        dtRKO.Columns.Add("SAKO", GetType(String))
        dtRKO.Columns.Add("RSUM", GetType(String))
        dtRKO.Columns.Add("RDAT", GetType(String))
        dtRKO.Columns.Add("KZ__", GetType(String))
        dtRKO.Columns.Add("JAHR", GetType(Integer))
        dtRKO.Columns.Add("BKR_", GetType(Integer))
        dtRKO.Columns.Add("RDAN", GetType(Date))

        Dim rNUMMER As String
        Dim rAG_NAME1 As String
        Dim rKD As String
        Dim rTEXT_01 As String
        Dim rKOST As String
        Dim rSAKO As String
        Dim rRSUMME As String
        Dim rKZ As String

        ' Schalter is never changed in this method, so every loaded row starts with DRUK set to
        ' False.
        Dim Schalter As Boolean = False
        Dim StrINI_RDAT As String = ""

        Dim temp_jahr As Integer                                                '   Belegkreis aufsplitten
        Dim temp_bkr As Integer

        Dim rDATUM As Date

        ' The four buttons are hidden while loading, and UPB is set to their combined width.
        B_ALL.Visible = False
        B_DEM.Visible = False
        F7.Visible = False
        F8.Visible = False
        UPB.Width = B_ALL.Width + B_DEM.Width + F7.Width + F8.Width

        Dim i As Integer = 0
        ' After the checks above the table holds one row, but the loop handles any number of rows
        ' in the same way.
        For i = 0 To dtKABRKO.Rows.Count - 1

            Dim RENR As String = iBSStr(dtKABRKO.Rows(i).Item("NUMMER")).Trim
            temp_jahr = ibsint(dtKABRKO.Rows(i).Item("JAHR"))
            temp_bkr = ibsint(dtKABRKO.Rows(i).Item("BKR"))
            rNUMMER = iBSStr(dtKABRKO.Rows(i).Item("NUMMER")).Trim
            rAG_NAME1 = iBSStr(dtKABRKO.Rows(i).Item("AG_NAME1")).Trim
            ' The format "#########0" gives plain digits without grouping; for example 4711
            ' becomes "4711" and 0 becomes "0".
            rKD = ibsint(dtKABRKO.Rows(i).Item("KD")).ToString("#########0")
            rTEXT_01 = iBSStr(dtKABRKO.Rows(i).Item("TEXT_01")).Trim
            ' When TEXT_01 is empty, L_LESE_RD is called with the year, the document circle, the
            ' number and rTEXT_01.
            If rTEXT_01 = "" Then L_LESE_RD(temp_jahr, temp_bkr, rNUMMER, rTEXT_01)
            rKOST = ibsint(dtKABRKO.Rows(i).Item("KOST")).ToString("#########0")
            rSAKO = ibsint(dtKABRKO.Rows(i).Item("SAKO")).ToString("#########0")
            ' The amount is formatted with group separators and two decimals according to the
            ' current culture; 1234.5 becomes "1.234,50" under German settings.
            rRSUMME = ibsdec(dtKABRKO.Rows(i).Item("RSUMME")).ToString("###,###,##0.00")
            Try
                ' StrINI_RDAT takes the date converted to a string. If the conversion throws, the
                ' exception is caught and both variables keep their earlier values.
                StrINI_RDAT = ibsdate(dtKABRKO.Rows(i).Item("RDATUM")).Date
                rDATUM = ibsdate(dtKABRKO.Rows(i).Item("RDATUM")).Date
            Catch ex As Exception

            End Try
            rKZ = iBSStr(dtKABRKO.Rows(i).Item("KZ")).Trim

            '   Einlesen aller Rechnungen für RKANZ.DataSource = dtRKO, die gleichzeitig
            '   mit der Combo "DD_BKR" übereinstimmen

            Try
                ' The key joins year and circle with a dot. For example, JAHR 24 and BKR 3 give
                ' "24.3", and the row is added only when that text equals the value of DD_BKR.
                ' Otherwise the grid ends up empty.
                Dim z As String = temp_jahr & "." & temp_bkr
                If z = DD_BKR.Value Then
                    dtRKO.Rows.Add(Schalter, rNUMMER, rAG_NAME1, rKD, rTEXT_01, rKOST, rSAKO, rRSUMME, StrINI_RDAT, rKZ, temp_jahr, temp_bkr, rDATUM)
                End If
            Catch ex As Exception
                Dim st As New StackTrace
                Dim F = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        Next

        ' After the loop the buttons are shown again, and the grid is bound to the rebuilt dtRKO.
        B_ALL.Visible = True
        B_DEM.Visible = True
        F7.Visible = True
        F8.Visible = True

        RKANZ.DataSource = dtRKO
        RKANZ.Show()

    End Sub

End Class
