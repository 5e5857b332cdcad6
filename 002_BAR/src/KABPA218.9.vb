' Keeps per-user program settings and drives a price-update form built on iBSForm. On close, the
' state of the window and menu items is collected into one settings string and written back to the
' KAVOR row that matches the form name and the current user. Only after that are the two ODBC
' connections closed. StartMerker stays True until the first Paint, so DD_KAFI value changes made
' while the form is loading do not trigger a reload. Menu and toolbar clicks either call shared
' helpers or forward to the handler that does the work, so both paths run the same code.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.Threading
Imports GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Dim Me_Text As String = "Preisaktualisierung [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR hold the settings row for this program and user; L_SETZE_VG fills them
    ''' and writes them back.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASMAT As New Odbc.OdbcDataAdapter
    Dim dtKASMAT As New DataTable
    Dim daKASGER As New Odbc.OdbcDataAdapter
    Dim dtKASGER As New DataTable
    Dim daKASLON As New Odbc.OdbcDataAdapter
    Dim dtKASLON As New DataTable
    Dim cbKASMAT As New Odbc.OdbcCommandBuilder

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim dtEKT As New DataTable
    Dim daKABEKT_UP As New Odbc.OdbcDataAdapter
    Dim dtKABEKT_UP As New DataTable
    Dim cbKABEKT_UP As New Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder

    'Protokollvariable 

    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False

    ''' <summary>
    ''' Set to False by the first Paint. Until then DD_KAFI_ValueChanged returns at once.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim KAFI As String = ""
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim ka_art As String = ""
    ''' <summary>
    ''' EKT-Anzeige 
    ''' </summary>
    Dim EKTAnzeige As Boolean = False
    Dim eko_alt As Decimal = 0D
    Dim bez_alt As String = ""
    Dim KeineEvents As Boolean = False
    Dim HITS As Integer = 0
    ''' <summary>
    ''' WindowPosition festlegen
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    ''' <summary>
    ''' Kostenart von KATA in Tabelle TEXTE_NEU 
    ''' </summary>
    Dim KaVon As String = ""
    Dim KaBis As String = ""
    Dim ekanz_zh As Integer = 25
    Dim BAUAKTE_PROJEKT As String = ""
    Dim LLDRUCK As New DataSet
    Dim LLDesignerAufrufen As Boolean = False
    Dim DruckVorlage As String = ""

    ''' <summary>
    ''' Reads the KAVOR row for (Me.Name, AppVar.BENUTZER) and takes its DRVOR text as vg. Every
    ''' setting is then passed to PutItemID with a key and a value, and vg goes back into DRVOR
    ''' before daKAVOR.Update saves it. Any exception here skips the save and shows an error dialog
    ''' instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        '*************************************************************************************************
        ' Procedure:        L_SETZE_VG
        ' Last Modified:    29.11.00    
        ' Aufgabe:          Setzen Varianten
        ' Parameter:        Nihil
        '*************************************************************************************************

        Dim cmd As New Odbc.OdbcCommand
        ' The parameters are positional: the two ? placeholders take PROGRAMM and then BENUTZER,
        ' in the order they are added below.
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"


                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives the INSERT, UPDATE and DELETE commands from the SELECT
            ' above. The True argument makes it name parameters after the columns. Update needs
            ' these commands to write DRVOR back.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim vg As String = ""
            ' Assumes a settings row already exists for this program and user. With no row,
            ' Rows(0) throws, the catch block shows the error dialog, and nothing is saved.
            vg = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                '1.) Allgemeiner Teil

                If WindowState = FormWindowState.Maximized Then
                    PutItemID(vg, "MERKER_MAX", "T")
                Else
                    PutItemID(vg, "MERKER_MAX", "F")
                End If
                ' A minimized form reports an off-screen Location, so RestoreBounds is used to
                ' keep the last normal position. For example, a window restored at (200, 150) and
                ' then minimized still stores 200 and 150.
                PutItemID(vg, "X_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.X, Location.X))
                PutItemID(vg, "Y_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.Y, Location.Y))
                ' Width and Height are saved as they are, without the RestoreBounds check used for
                ' the position.
                PutItemID(vg, "ME_X", Width)
                PutItemID(vg, "ME_Y", Height)
                If tsm_SCHRIST.Checked Then
                    PutItemID(vg, "tsm_SCHRIST", "T")
                Else
                    PutItemID(vg, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked = True Then
                    PutItemID(vg, "tsm_TT", "T")
                Else
                    PutItemID(vg, "tsm_TT", "F")
                End If
                If tsm_UEEKT.Checked = True Then
                    PutItemID(vg, "UE_EKT", "T")
                Else
                    PutItemID(vg, "UE_EKT", "F")
                End If
                If tsm_STAMM.Checked = True Then
                    PutItemID(vg, "STAMM", "T")
                Else
                    PutItemID(vg, "STAMM", "F")
                End If
                If tsm_KOF.Checked = True Then
                    PutItemID(vg, "KOF", "T")
                Else
                    PutItemID(vg, "KOF", "F")
                End If


                '///////////////////////////////////////////////////////////////////////////////////////////

                'Spezieller Teil - Setzen des speziellen Teils der Programmvorgaben

                '///////////////////////////////////////////////////////////////////////////////////////////

                If EKTAnzeige = True Then
                    PutItemID(vg, "EKT_ANZ", "T")
                Else
                    PutItemID(vg, "EKT_ANZ", "F")
                End If

                If tsm_SW.Checked = True Then
                    PutItemID(vg, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(vg, "SCHWARZ_WEISS", "F")
                End If

                PutItemID(vg, "KART", DD_KAFI.Value)

                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(vg, "EXART_EXCEL", "T")
                Else
                    PutItemID(vg, "EXART_EXCEL", "F")
                End If


                If tsm_EXART_PDF.Checked Then
                    PutItemID(vg, "EXART_PDF", "T")
                Else
                    PutItemID(vg, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(vg, "PDF_QUER", "T")
                Else
                    PutItemID(vg, "PDF_QUER", "F")
                End If
                ' Only the first checked item among tsm_09 to tsm_12 counts. With tsm_11 checked,
                ' GRAD becomes "11". If none of the four is checked, "8" is written.
                If tsm_09.Checked Then
                    PutItemID(vg, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(vg, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(vg, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(vg, "GRAD", "12")
                Else
                    PutItemID(vg, "GRAD", "8")
                End If

                If tsm_EKTAKT.Checked Then
                    PutItemID(vg, "tsm_EKTAKT", "T")
                Else
                    PutItemID(vg, "tsm_EKTAKT", "F")
                End If

                ' EKANZ.ActiveRow is Nothing when the grid has no active row. The exception is
                ' swallowed, EKANZ_ZH is not written, and whatever vg already held for that key
                ' stays.
                Try
                    PutItemID(vg, "EKANZ_ZH", GL.iBSInt(EKANZ.ActiveRow.Height))
                Catch ex As Exception

                End Try

                PutItemID(vg, "BAGRENZ", BAGRENZ.Value)
                If CB_0.Checked Then
                    PutItemID(vg, "CB_0", "T")
                Else
                    PutItemID(vg, "CB_0", "F")
                End If
                If CB_NEP.Checked Then
                    PutItemID(vg, "CB_NEP", "T")
                Else
                    PutItemID(vg, "CB_NEP", "F")
                End If
                ' PROGRAMM and BENUTZER are written again with the same values the SELECT filtered
                ' on, so the update keeps the row under the same key.
                .Item("DRVOR") = vg
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            End With

        Catch ex As Exception
            ' The dialog text is built as key/value pairs: message lines T0–T5 and buttons B0–B5,
            ' with only T0 and the OK button filled. The BI key is set to "F" and DollarStatus is
            ' reset to 0 before ASK() shows it.
            ASKText = ""
            'Texte
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            'Buttons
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
            ' Disposed in Finally, so the command is released whether the save succeeded or
            ' failed.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The settings are saved before Dispose and before the connections close, because L_SETZE_VG
    ''' reads control states and uses cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABPA218_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '***************************************************************************************************
        'Aufgabe   : Verbindungen schließen und Grid speichern, SAVE Settings
        '            Application beenden
        '***************************************************************************************************

        F7.BackColor = F7Farbe
        ' Refresh repaints at once so the BackColor change on F7 shows during the 100 ms pause.
        ' The pause blocks the UI thread.
        Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Any error raised while saving is handled inside L_SETZE_VG, so the close continues
        ' either way.
        L_SETZE_VG()

        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    ''' <summary>
    ''' Reloads the list when the DD_KAFI selection changes. The order is: L_HOLE_KAFI runs first,
    ''' then the search text, KA_Liste and LB_ANZ_B are reset, then L_EK_LIST is called and focus
    ''' moves to EKANZ.
    ''' </summary>
    Private Sub DD_KAFI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KAFI.ValueChanged
        '***************************************************************************************************
        'Aufgabe   : Selektion Kalkulationsart, Grids einlesen, Grids aufbauen
        '***************************************************************************************************

        If StartMerker Then Exit Sub

        'Select der Kalkulationsart
        Call L_HOLE_KAFI()
        ' A negative DollarStatus after L_HOLE_KAFI stops the handler before anything is reset.
        ' The previous filter, list and label stay as they were.
        If DollarStatus < 0 Then
            Exit Sub
        End If

        tstb_KA.Text = ""
        KA_Liste = Nothing
        LB_ANZ_B.Visible = False

        L_EK_LIST()


        EKANZ.Focus()
    End Sub

    ''' <summary>
    ''' Shows only the DAT column of DD_KAFI, under the caption "EKT Filter". Every other column is
    ''' hidden, and all columns are disabled so cells cannot be activated or edited.
    ''' </summary>
    Private Sub DD_KAFI_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KAFI.InitializeLayout
        Try
            Dim col As Integer

            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            With DD_KAFI


                With .DisplayLayout.Override
                    .HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    .HotTrackCellAppearance.BackColor = Color.LightBlue
                End With

                ' One level and a single group T1 with a hidden header, so all columns sit in one
                ' row under T1.
                band.LevelCount = 1
                band.GroupHeadersVisible = False

                band.Groups.Add("T1")
                '*******************************************************************************************

                ' Setze Spaltenüberschriften
                ' DIE ORIGINALEN DATENBANKNAMEN DÜRFEN NICHT VERÄNDERT WERDEN!! 
                ' 
                ' ACHTUNG: Die Sichtbarkeit der Spalten kann nicht, wie vormals gehandhabt, 
                ' an dieser Stelle eingestellt werden, da die Spalten erst initialisiert werden
                ' Auch das setzen der Sichtbarkeit der "Datenbank"-Spalten geht nicht, da durch
                ' dieses Schreiben keine Spalte direkt angesprochen werden kann. Aus diesem Grund
                ' erfolgt die Unterdrückung der Datenbank-Spalten durch setzen der Sichtbarkeit
                ' in einer Schleife am Ende der Initialisierung.
                ' 
                e.Layout.GroupByBox.Hidden = True

                ' Afss der Spaltenbreite im Formular
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                ' Empty rows are shown, so the area below the last data row is still drawn as grid
                ' rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each column In band.Columns
                    ' Diese Eigenschaft macht die Columns im Grid unbeweglich.
                    column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    ' Assign each column to the last (newly created) group in the collection
                    column.Group = band.Groups("T1")

                    ' The key is compared in lower case, so a column named DAT, Dat or dat all
                    ' match the "dat" case.
                    Select Case column.Key.ToLower

                        Case "dat"
                            column.Header.Caption = "EKT Filter"
                            column.Header.ToolTipText = "Wahl der Anzeige der EKT's: Alle Kostenarten = Alle EKT's oder nur Stoffkosten... ."

                            column.Width = 140

                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.Appearance.BackColor = HeaderFarbe

                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            column.Level = 0
                        Case Else
                            ' Continue For skips the remaining lines for hidden columns. Only the
                            ' DAT column keeps a visible setup.
                            column.Hidden = True
                            Continue For
                    End Select
                Next

                ' col counts visible positions from 0. DAT is placed first; any column added later
                ' would take position col after the increment.
                col = 0
                e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = col
                col += 1
            End With
        Catch ex As Exception
            ' Layout errors, for example a missing DAT column, are passed with the current stack
            ' trace to Fehlermeldung. They are not raised to the caller.
            Dim st As New StackTrace()

            Dim F As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub KABPA218_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABPA218_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub

    ''' <summary>
    ''' Runs its body only on the first Paint. That call sets StartMerker to False, so value changes
    ''' made during startup have finished before the handler reacts to them. Later paints return at
    ''' once.
    ''' </summary>
    Private Sub KABPA218_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker Then
            StartMerker = False
        Else
            Exit Sub
        End If


    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        ' Forwards to tsm_FAVI through PerformClick, so both menu entries run the same handler.
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Sets the export menu label from the two export options just before the menu opens. If
    ''' neither option is checked, the label keeps its previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' Sets the F7Farbe color, repaints, waits 100 ms and calls L_ENDE. The F7_FARBE_H color is
    ''' restored only after L_ENDE returns.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        Thread.Sleep(100)
        L_ENDE()
        F7.BackColor = F7_FARBE_H

    End Sub

    ''' <summary>
    ''' Forwards to F8 through PerformClick, so the menu entry gets the same color flash and the
    ''' same L_EXCEL call as a direct click.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        F8.PerformClick()
    End Sub
    ''' <summary>
    ''' Uses the same color, repaint and 100 ms pause sequence as F7_Click, around L_EXCEL.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Refresh()
        Thread.Sleep(100)
        L_EXCEL()
        F8.BackColor = F8_FARBE_H
    End Sub
End Class
