' Runs a Windows form built around the OZANZ, DRANZ and KAANZ grids, with function keys and menu
' items that start the processing routines (L_UMLEGEN, L_UEBERNAHME, L_LOE_268, L_EXCEL and
' others) and save the user's layout. Window position, size, splitter distances, option checks and
' row heights are packed into one item string with PutItemID and stored in the DRVOR column of the
' KAVOR row for this form and user. The layout is saved on close and on the normal-layout command,
' over cnnPGMKAIBS, which must still be open at that point. Every user message goes through the
' shared ASK dialog: texts T0–T5 and button labels B0–B5 are written into ASKText, DollarStatus is
' reset to 0, and branches read the answer from DollarStatus afterwards. StartMerker blocks
' startup-only work until the first Paint. DRANZ_MERKER is set by tsm_EXCEL_Click so that the next
' F8 exports DRANZ to Excel instead of running L_UEBERNAHME.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports System.IO
Imports System.IO.StringReader
Imports System.IO.StringWriter
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.UltraGridBase


Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Me_Text As String = "Umlageverteilung [03.03.2024]"          'für die Textleiste und für's globale UP
    ''' <summary>
    ''' Supplies BENUTZER, which is the user key when the template row is read and written, and
    ''' which also names the temporary Excel file in F8_Click.
    ''' </summary>
    Dim AppVar As AppVariable = New AppVariable()
    Dim AppFarbe As AppFarben = New AppFarben()


    '===========================================================================================================================================================================================================================================================================
    'Verbindungen und Datentabellen
    '===========================================================================================================================================================================================================================================================================
    Dim cnnPGMDBIBS As OdbcConnection = New OdbcConnection
    ''' <summary>
    ''' Connection used by L_SETZE_VG for the KAVOR template table; FormClosed closes it only after
    ''' the layout has been saved.
    ''' </summary>
    Dim cnnPGMKAIBS As OdbcConnection = New OdbcConnection
    '------------------------------------------------------------------------------------------
    Dim daKAVOR As OdbcDataAdapter = New OdbcDataAdapter                            'Vorlagendateien
    ''' <summary>
    ''' Holds the KAVOR rows that match this form's Name and the current user; L_SETZE_VG reads and
    ''' writes only row 0.
    ''' </summary>
    Dim dtKAVOR As DataTable = New DataTable
    '------------------------------------------------------------------------------------------
    Dim daKASFIT As OdbcDataAdapter = New OdbcDataAdapter                           'Zentraldatei der WKS-Kosten (Bausatzdetailsätze)
    Dim dtKASFIT As DataTable = New DataTable
    '------------------------------------------------------------------------------------------
    Dim daKABPRO As OdbcDataAdapter = New OdbcDataAdapter                           'Stammdatendatei der Produuktgruppen
    Dim dtKABPRO As DataTable = New DataTable
    '------------------------------------------------------------------------------------------
    Dim daKABPRZ As OdbcDataAdapter = New OdbcDataAdapter                           'Stammdatendatei der NL-Sätze (bisher Stundensatzdatei)
    Dim dtKABPRZ As DataTable = New DataTable
    Dim cbKABPRZ As OdbcCommandBuilder = New OdbcCommandBuilder
    '-------------------------------------------------------------------------------------------
    Dim daKABPOS As OdbcDataAdapter = New OdbcDataAdapter                           'Stammdatendatei der Leistungsverzeichnis-Positionen
    Dim dtKABPOS As DataTable = New DataTable
    Dim cbKABPOS As OdbcCommandBuilder = New OdbcCommandBuilder
    '-------------------------------------------------------------------------------------------
    Dim daKABPOS_F As OdbcDataAdapter = New OdbcDataAdapter                         'Stammdatendatei der Leistungsverzeichnis-Positionen (alle Felder)
    Dim dtKABPOS_F As DataTable = New DataTable
    '------------------------------------------------------------------------------- 
    Dim daKABTL As OdbcDataAdapter = New OdbcDataAdapter                            'Stammdatendatei der TLs
    Dim dtKABTL As DataTable = New DataTable
    Dim cbKABTL As OdbcCommandBuilder = New OdbcCommandBuilder
    '-------------------------------------------------------------------------------
    Dim daKABEKT As OdbcDataAdapter = New OdbcDataAdapter                           'Ketten
    Dim dtKABEKT As DataTable = New DataTable
    Dim cbKABEKT As OdbcCommandBuilder = New OdbcCommandBuilder
    '-----------------------------------------------------------------------------------
    Dim daKABKOA_A As OdbcDataAdapter = New OdbcDataAdapter                           'Kopfdatei
    Dim dtKABKOA_A As DataTable = New DataTable
    '------------------------------------------------------------------------------------
    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""


    'Lokale Programmvariablen aller Prozessroutinen des Datensatzfensters
    '-------------------------------------------------------------------------
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True


    'Form- bzw. Programm-Spezifische Variablen
    '-----------------------------------------
    Dim StartMerker As Boolean = True                       'Neu 03.02.10
    ''' <summary>
    ''' Set only by tsm_EXCEL_Click when the user picks "Ausgabe bearbeiten". It switches the next
    ''' F8 press into the Excel-export branch, which clears it again.
    ''' </summary>
    Dim DRANZ_MERKER As Boolean = False                     'Neu 20.04.10
    Dim ebene As Integer = 1                                'Neu 11.03.12
    Dim nicht_da_oz As Boolean = True                       'Neu 07.02.13
    Dim nicht_da_no As Boolean = True                       'Neu 07.02.13
    Dim AKT_FELD As String = ""                             'Neu 11.02.13
    Dim P_SORT As String = ""                               'Neu 11.02.13
    Dim ka_gruppe As String = "A"                           'Neu 15.02.13
    Dim nichts_machen As Boolean = False                    'Neu 03.05.13
    Dim HITS As Integer = 0                                 'Neu 06.06.13
    ''' <summary>
    ''' When empty, tsm_EXCEL_Click exports without asking whether the result should also go to the
    ''' Bauakte.
    ''' </summary>
    Dim BAUAKTE_PROJEKT As String = ""                      'Neu 31.08.15
    ''' <summary>
    ''' Reset to 0 by the normal-layout command before SetDesktopBounds, so that layout always
    ''' places the window at the top-left corner.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim alte_oz As String = ""
    Dim neue_oz As String = ""
    Dim anz_fehl As Integer = 0
    Dim rest_ka As String = ""

    'Neu 06.09.18
    Dim ozanz_zh As Integer = 25
    Dim dranz_zh As Integer = 25


    'Steuerelemente
    '-----------------------------------------


    '===========================================================================================================================================================================================================================================================================
    'Start und End-Routinen
    '===========================================================================================================================================================================================================================================================================

    Public Sub New()
        InitializeComponent()
    End Sub


    '#########################################################################################################################################################
    'Form- und anwendungsspezifische Funktionen
    '#########################################################################################################################################################


    Private Sub L_SETZE_VG()

        ' Saves the window layout and option settings into the first KAVOR row for this form and
        ' user. Each setting is written into the DRVOR item string with PutItemID and sent back
        ' with daKAVOR.Update. Any exception in the block is caught, and a single "Fehler beim
        ' Schreiben der Vorlagen" message is shown, so callers never see a failure.
        Dim cmdx As OdbcCommand = New OdbcCommand

        cmdx.Parameters.Clear()
        Using cmdx
            Try
                cmdx.Connection = cnnPGMKAIBS
                cmdx.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdx.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdx.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdx.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdx
                ' The table is cleared before Fill because this method runs more than once (on
                ' normal layout and on close); without the clear, rows would pile up and Rows(0)
                ' could be a stale copy.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                'Kommandobuilder der Vorlagendatei in den Dataadapter (fest für den Dataadapter festlegen)
                Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                'Gezielte Suche in der Vorlagendatei nach dem Kennzeichen der zu suchenden Vorlage '...........................................
                Dim VORSTRING As String = ""
                ' If no KAVOR row exists yet for this form and user, Rows(0) throws and the catch
                ' shows the error message. No new row is inserted here.
                VORSTRING = dtKAVOR.Rows(0).Item("DRVOR")

                Dim drvor As DataRow
                '################################################################################################
                drvor = dtKAVOR.Rows(0)
                'Maximiert-Merker-Untersuchung --> Position in Vorlage_Speichern ......................
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(VORSTRING, "MERKER_MAX", "T")
                Else
                    PutItemID(VORSTRING, "MERKER_MAX", "F")
                End If
                PutItemID(VORSTRING, "X_POS", CStr(Me.Location.X))
                PutItemID(VORSTRING, "Y_POS", CStr(Me.Location.Y))
                PutItemID(VORSTRING, "ME_X", CStr(Me.Width))
                PutItemID(VORSTRING, "ME_Y", CStr(Me.Height))

                'Umlagesatz speichern -------------------------------------------------------------------------------------------------
                Dim i As Integer
                ' Only the first KAANZ row with UMR checked is saved as REST_KA. If no row is
                ' checked, PutItemID is not called for that key, so the string keeps whatever
                ' REST_KA it already held.
                For Each dRow10 As UltraGridRow In KAANZ.Rows
                    If dRow10.Cells("UMR").Value = True Then
                        PutItemID(VORSTRING, "REST_KA", iBSStr(dRow10.Cells("NUMMER").Value).Trim)
                        Exit For
                    End If
                Next
                If tsm_SCHRIST.Checked = True Then
                    PutItemID(VORSTRING, "tsm_SCHRIST", "T")
                Else
                    PutItemID(VORSTRING, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked = True Then
                    PutItemID(VORSTRING, "tsm_TT", "T")
                Else
                    PutItemID(VORSTRING, "tsm_TT", "F")
                End If
                If tsm_EXART_EXCEL.Checked = True Then
                    PutItemID(VORSTRING, "EXART_EXCEL", "T")
                Else
                    PutItemID(VORSTRING, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked = True Then
                    PutItemID(VORSTRING, "EXART_PDF", "T")
                Else
                    PutItemID(VORSTRING, "EXART_PDF", "F")
                End If
                i = 0
                i = SPLITTER_VER.SplitterDistance
                PutItemID(VORSTRING, "SPLITTER_VER", CStr(i))
                i = SPLITTER_HOR.SplitterDistance
                PutItemID(VORSTRING, "SPLITTER_HOR", CStr(i))
                If tsm_QUER.Checked = True Then
                    PutItemID(VORSTRING, "PDF_QUER", "T")
                Else
                    PutItemID(VORSTRING, "PDF_QUER", "F")
                End If
                ' Stores the checked size item as a number. If none of tsm_09 to tsm_12 is
                ' checked, "8" is written, which also covers tsm_08. Example: tsm_11 checked gives
                ' GRAD "11".
                If tsm_09.Checked = True Then
                    PutItemID(VORSTRING, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    PutItemID(VORSTRING, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    PutItemID(VORSTRING, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    PutItemID(VORSTRING, "GRAD", "12")
                Else
                    PutItemID(VORSTRING, "GRAD", "8")
                End If

                'Probespeicherung der Ansichtshöhen 06.09.18
                Try
                    PutItemID(VORSTRING, "OZANZ_ZH", CStr(iBSInt(OZANZ.ActiveRow.Height)))
                Catch ex As Exception

                End Try
                Try
                    PutItemID(VORSTRING, "DRANZ_ZH", CStr(iBSInt(DRANZ.ActiveRow.Height)))
                Catch ex As Exception

                End Try

                ' The key columns are written back with the same values used in the SELECT filter,
                ' so the update targets the row that was read.
                drvor.Item("DRVOR") = VORSTRING
                drvor.Item("PROGRAMM") = Me.Name
                drvor.Item("BENUTZER") = AppVar.BENUTZER


                '################################################################################################
                'Sichern in die KAVOR-Vorlagen-Datei
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                ' ASKText is rebuilt from empty for every dialog, so no text or button from an
                ' earlier dialog is carried over. DollarStatus is reset to 0 before ASK, as in
                ' every dialog in this form.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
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
            End Try
        End Using

    End Sub


    Private Sub KABUM218_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Gives the F7 button a short visual flash: set the pressed colour, force a repaint, wait
        ' 100 ms, then restore the normal colour.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' The layout is saved before the connections are closed, because L_SETZE_VG queries and
        ' updates KAVOR over cnnPGMKAIBS.
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub


    Private Sub KABUM218_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub


    Private Sub KABUM218_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub


    Private Sub KABUM218_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Moves focus to UMBE only on the first paint; later paints return at once because the
        ' flag is then False.
        If StartMerker = False Then Return
        UMBE.Focus()
        StartMerker = False

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub


    '###########################################################################################################################################################################################################################################################################
    'ZYKLISCHE FUNKTIONEN ENTHALTENDE SUB-ROUTINEN
    '###########################################################################################################################################################################################################################################################################

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Same colour flash as on close. Close then raises FormClosed, which saves the layout.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        Me.Close()
    End Sub


    '------------------------------------------------------------------------------------
    'tsm_ZEBRA_Click
    '-----------------------
    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()
    End Sub


    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click

        ' Marks every OZANZ row whose EPZN, converted by iBSDec, is zero and whose PART has no
        ' value. Each such row is selected, activated and gets MARK set. Example: EPZN 0 with PART
        ' DBNull is marked; EPZN 12.5 is skipped whatever PART holds.
        For Each dRow As  _
        UltraGridRow In OZANZ.Rows

            'Selektions-Bed.: Feld = Bezugs-OZ
            If _
            iBSDec(dRow.Cells("EPZN").Value) = 0 _
            And (IsDBNull(dRow.Cells("PART").Value) OrElse dRow.Cells("PART").Value = Nothing) Then
                dRow.Selected = True
                dRow.Activated = True
                dRow.Cells("MARK").Value = True

            End If
        Next

        'Aktivieren der ersten Datenzeile der Ansicht
        For Each dRow As  _
        UltraGridRow In OZANZ.Rows

            dRow.Activated = True
            Return
        Next

    End Sub


    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        L_MA_INI()
    End Sub


    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Hands off to the menu item, so the toolbar button and the menu share the one handler
        ' below.
        tsm_NORM.PerformClick()
    End Sub


    ''' <summary>
    ''' Handles tsm_NORM.Click despite its name. It restores a fixed layout: top-left corner, 1100 ×
    ''' 800, vertical splitter 630, horizontal splitter 405. It then saves this layout at once
    ''' through L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_SPLITTER_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Does nothing before the first Paint has cleared StartMerker.
        If StartMerker Then Return 'Neu 19.12.12

        X_POS = 0
        Y_POS = 0
        Me.Width = 1100
        Me.Height = 800
        SPLITTER_VER.SplitterDistance = 630
        SPLITTER_HOR.SplitterDistance = 405
        ' The normal window state is set before SetDesktopBounds, so the bounds apply to the
        ' restored window rather than to a maximized one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub


    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens the Options menu and its export-type submenu after the click, so the user can
        ' keep toggling without navigating back.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' The tooltip component follows the check state of the menu item. The menus are then
        ' reopened as in the other option handlers.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        ' Makes tsm_08 to tsm_12 behave like radio buttons. If the clicked item reads unchecked
        ' here, it is checked again and the method returns, leaving the others and the list
        ' unchanged. Otherwise the other four are cleared and L_OZ_LIST rebuilds the list.
        ' Example: tsm_10 checked, user clicks tsm_08, so 09 to 12 are cleared and the list is
        ' rebuilt.
        If tsm_08.Checked Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        ' Same radio-button pattern as tsm_08_Click, for size 9.
        If tsm_09.Checked Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        ' Same radio-button pattern as tsm_08_Click, for size 10.
        If tsm_10.Checked Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        ' Same radio-button pattern as tsm_08_Click, for size 11.
        If tsm_11.Checked Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        ' Same radio-button pattern as tsm_08_Click, for size 12.
        If tsm_12.Checked Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


    '------------------------------------------------------------------------------------------
    Private Sub B_ZIEL_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub B_NL_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_SUFIK()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        L_UMLEGEN()
    End Sub


    'Neu 20.04.10
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click


        Dim S_EXCEL As String = ""


        '###########################################################################################################################
        'aus Grid in Excel exportieren (--> Vorlage Excell)...
        '###########################################################################################################################
        If DRANZ_MERKER Then

            Cursor.Current = Cursors.WaitCursor
            DRANZ_PANEL.Width = 600
            DRANZ_PANEL.Height = 590
            DRANZ_PANEL.Location = New Point(0, 0)
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & S_EXCEL & "]")
            Refresh()

            ' One file per user in TMPDIR, replaced on each export.
            Dim DRANZel_File As String = TMPDIR & AppVar.BENUTZER & ".xls"

            ' If the old file cannot be deleted, for example while it is still open, a message is
            ' shown, but execution still goes on into the export attempt below.
            Try
                If File.Exists(DRANZel_File) Then
                    File.Delete(DRANZel_File)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DRANZel_File & "'kann nicht geöffnet werden!")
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
                ASK()
            End Try

            Try

                iBS_SetStatusText("Starten von Excel aktiv...[-->" & S_EXCEL & "]")
                Refresh()
                ' Failures of the export or of starting Excel are reported in a message, and the
                ' cleanup below still runs.
                UltraGridExcelExporter.Export(DRANZ, DRANZel_File)
                ' The path is wrapped in quote characters so that a path containing spaces reaches
                ' Excel as one argument.
                Process.Start("excel.exe", Chr(34) & DRANZel_File & Chr(34))

            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Export nach '" & DRANZel_File & "' ist fehlgeschlagen!")
                PutItemID(ASKText, "T1", ex.Message)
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
            End Try

            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            ' Clearing the flag means the next F8 press runs the normal transfer again.
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()
            Return

        End If


        ' The pressed colour stays on for the whole of L_UEBERNAHME and is restored only after it
        ' returns.
        F8.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)


        L_UEBERNAHME()

        F8.BackColor = F8_FARBE_H


    End Sub


    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click

        ASKText = ""

        Dim ii As Integer = 0
        ' Counts OZANZ rows with a non-zero GPUM, i.e. positions that carry a distribution amount.
        ' The count decides whether there is anything to delete and is shown in the confirmation.
        For Each Row As  _
        UltraGridRow In OZANZ.Rows
            If Not iBSDec(Row.Cells("GPUM").Value) = 0 Then
                ii = ii + 1
            End If
        Next

        '################################################################################
        If ii = 0 Then
            '################################################################################
            ASKText = ""
            ' Nothing to delete: inform the user, move focus back to the grid and stop.
            PutItemID(ASKText, "T0", "Es sind keine Positionen mit Umlagebeträgen vorhanden!")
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
            OZANZ.Focus()
            Return
            '################################################################################
        End If
        '################################################################################


        '################################################################################
        ASKText = ""
        ' Example: three rows with GPUM set give T1 = "'3'". B0 is "Nein" and B1 is "Ja".
        PutItemID(ASKText, "T0", "Soll die Umlageverteilung für die")
        PutItemID(ASKText, "T1", "'" & CStr(ii) & "'")
        PutItemID(ASKText, "T2", "Umlagepositionen jetzt gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "Ja")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        '################################################################################
        If DollarStatus < 2 Then
            Return
        End If
        '################################################################################


        L_LOE_268()
        L_OZ_LIST()

    End Sub


    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' Sets the caption of the export entry from the chosen formats. If neither format is
        ' checked, the caption keeps its previous text.
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub


    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click

        ' The flag is cleared first, so only the "Ausgabe bearbeiten" answer below leaves the F8
        ' export mode armed.
        DRANZ_MERKER = False
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else

            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Positionen mit den Umlagebeträgen zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", CStr(BAUAKTE_PROJEKT))
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' Maps the answer to an action. 1 (OK) exports and also stores the result in the
            ' Bauakte project. 2 (Nein) exports without the Bauakte. 3 (Ausgabe bearbeiten) arms
            ' DRANZ_MERKER, then exports without the Bauakte. Any other value, including
            ' "Abbruch", returns without exporting.
            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
            ElseIf DollarStatus = 3 Then
                DRANZ_MERKER = True
                L_EXCEL("")
            Else
                Return
            End If

        End If

    End Sub


End Class
