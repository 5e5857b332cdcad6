' Holds the form-level state and event handlers of a form that computes a wage calculation over
' ODBC tables and saves it to a project, a template slot or a file. Loading runs L_START and then
' translates the controls. The first Paint puts the cursor into the MLEIN grid. User choices go
' through the shared ASK dialog: ASKText is filled with keyed texts (T0–T5), buttons (B0–B5) and
' an icon letter (BI), DollarStatus is reset to 0, and after ASK the code reads DollarStatus as
' one more than the chosen button's index (B0 gives 1). The flag DRANZ_MERKER ties the export menu
' to F8: while it is set, F8 exports the DRANZ grid to Excel instead of saving and ending.
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win
Imports System.Drawing
Imports GL.GLControls
Imports GL.GLModule
Imports GL.UFModule
Imports GL

Partial Friend Class KABML220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    'Modulübergreifende Variablen deklarieren
    Dim Me_Text As String = "Mittellohnermittlung [03.03.2024]", AppVar As New AppVariable, AppFarbe As New AppFarben
    ''' <summary>
    ''' cnnPGMKAIBS runs the project lookup in tsm_UEBERNAHME_Click. FormClosed closes both
    ''' connections.
    ''' </summary>
    Dim cnnPGMDBIBS, cnnPGMKAIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Each adapter is paired with its own DataTable, so refilling one table leaves the others
    ''' untouched.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter, dtKAVOR As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter, dtKASFIT As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter, dtKABPRO As New DataTable
    ''' <summary>
    ''' daKABPR1/dtKABPR1 serve as a scratch lookup for the target project. The table is cleared
    ''' before each fill so that the row count reflects only the latest query.
    ''' </summary>
    Dim daKABPR1 As New Odbc.OdbcDataAdapter, dtKABPR1 As New DataTable
    Dim daKABPRZ As New Odbc.OdbcDataAdapter, dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder
    Dim daKABULV As New Odbc.OdbcDataAdapter, dtKABULV As New DataTable
    Dim cbKABULV As New Odbc.OdbcCommandBuilder
    Dim AKPR As String = "", LEPO As String = "", MEMA As String = "", letztesFeld As Boolean = False
    ''' <summary>
    ''' StartMerker stays True until the first Paint, and tsm_NORM ignores clicks while it is True.
    ''' DRANZ_MERKER decides which of its two branches F8 takes.
    ''' </summary>
    Dim P_TRE As Boolean = True, StartMerker As Boolean = True, ENDE_MERKER As Boolean = False, DRANZ_MERKER As Boolean = False, ebene As Integer = 1, nicht_da_oz As Boolean = True, nicht_da_no As Boolean = True
    Dim AKT_FELD As String = "", P_SORT As String = "", ka_gruppe As String = "A", nichts_machen As Boolean = False, HITS As Integer = 0
    ''' <summary>
    ''' While BAUAKTE_PROJEKT is empty, L_EXCEL skips its question and the export tooltip omits the
    ''' Bauakte.
    ''' </summary>
    Dim X_POS As Integer = 100, Y_POS As Integer = 100, alte_oz As String = "", neue_oz As String = "", anz_fehl As Integer = 0, BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' An empty vorlage1–3 marks a template slot as free, and the transfer dialog labels that slot
    ''' "Noch frei". tsm_NORM resets dranz_zh to 25.
    ''' </summary>
    Dim vorlage1 As String = "", vorlage2 As String = "", vorlage3 As String = "", ml_netto As Decimal = 0, ml_brutto As Decimal = 0, dranz_zh As Integer = 25, mlein_zh As Integer = 25

    ''' <summary>
    ''' Writes the editor value into the field. A non-zero value is stored as Double. A missing,
    ''' empty or zero value stores DBNull when ue_DBNull is True, otherwise ue_Wert. For example, a
    ''' value of 0 with ue_DBNull False and ue_Wert 5 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value) Else If ue_DBNull Then ue_dr.Item(ue_FeldName) = DBNull.Value Else ue_dr.Item(ue_FeldName) = ue_Wert
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, which rounds to nearest with halves
    ''' to even. So 2.5 passes the test and is stored as 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value) Else If ue_DBNull Then ue_dr.Item(ue_FeldName) = DBNull.Value Else ue_dr.Item(ue_FeldName) = ue_Wert
    End Sub
    ''' <summary>
    ''' Here both the zero test and the stored value use CLng. A value such as 0.4 therefore counts
    ''' as zero and takes the DBNull/ue_Wert fallback.
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value) Else If ue_DBNull Then ue_dr.Item(ue_FeldName) = DBNull.Value Else ue_dr.Item(ue_FeldName) = ue_Wert
    End Sub
    ''' <summary>
    ''' L_START runs before translation, so any control text it sets is translated as well.
    ''' </summary>
    Private Sub KABML220_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub
    ''' <summary>
    ''' With _art "AUS", the progress bar is hidden and CB_ANZ shown. Any other value resets the bar
    ''' to 0 with maximum _max and step 1. Its colours come from the theme when UPB_WiN is True,
    ''' otherwise from UPB_FARBE_V/UPB_FARBE_H.
    ''' </summary>
    Private Sub L_PB_ANZ(_art As String, _max As Integer) 'Nur zum Aus-/Einblenden von ProgressBar/Auswahlfeld
        If _art = "AUS" Then
            UPB.Visible = False : CB_ANZ.Visible = True
        Else
            UPB.Value = 0 : CB_ANZ.Visible = False : UPB.Visible = True : UPB.Maximum = _max
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V : UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' F7 flashes for 100 ms, then L_SETZE_VG runs before disposal and before both connections
    ''' close.
    ''' </summary>
    Private Sub KABML220_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe : Refresh() : Threading.Thread.Sleep(100) : F7.BackColor = F7_FARBE_H
        L_SETZE_VG() : MyBase.Dispose() : cnnPGMDBIBS.Close() : cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABML220_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub
    Private Sub KABML220_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
    End Sub
    ''' <summary>
    ''' This runs on the first Paint only. It focuses MLEIN, activates the BEZ cell of row 0 and
    ''' enters edit mode. Errors, such as a grid with no rows, are swallowed. StartMerker is cleared
    ''' either way, so the attempt is never repeated.
    ''' </summary>
    Private Sub KABML220_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker = True Then
            Try
                MLEIN.Focus() : MLEIN.Rows(0).Cells("BEZ").Activated = True : MLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Catch ex As Exception

            End Try
            StartMerker = False
        End If
    End Sub
    ' Wegen des Lay-Outs ergänzt!!!
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Unlike the context-menu item, which starts calc.exe directly, the toolbar button goes
    ''' through the RECHNER helper.
    ''' </summary>
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Close runs before the colour is reset, so the reset happens after the close sequence.
        F7.BackColor = F7Farbe : Refresh() : Threading.Thread.Sleep(100) : Me.Close() : F7.BackColor = F7_FARBE_H
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' This does nothing before the first Paint. Otherwise it moves the form to 0,0 at a fixed
    ''' 1290×1000 size, sets the splitter to 630 and calls L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0 : Y_POS = 0 : Me.Width = 1290 : Me.Height = 1000 : Me.WindowState = FormWindowState.Normal : SPLITTER_VER.SplitterDistance = 630 : dranz_zh = 25
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' The handler has two modes. With DRANZ_MERKER set, it exports the DRANZ grid to TMPDIR &amp;
    ''' user &amp; ".xls", opens that file in Excel, then clears the flag and hides the panel.
    ''' Otherwise it calls L_SETZE_VG, saves to PROJEKT_NR via L_SPEICHERN and calls L_ENDE.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim dateiname As String = ""
        If DRANZ_MERKER = True Then
            Cursor.Current = Cursors.WaitCursor : DRANZ_PANEL.Width = 620 : DRANZ_PANEL.Height = 518 : DRANZ_PANEL.Location = New Point(0, 0)
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & dateiname & "]") : Refresh()
            dateiname = TMPDIR & AppVar.BENUTZER & ".xls"
            Try
                ' An existing file is deleted so the export writes it fresh. If the delete fails,
                ' a message is shown but the export is still attempted.
                If System.IO.File.Exists(dateiname) Then System.IO.File.Delete(dateiname)
            Catch ex As Exception
                ' Only T0, T1, a single OK button and the icon letter "F" carry content. The other
                ' keys are set empty so that no text is left from an earlier dialog.
                ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" & dateiname & "'kann nicht geöffnet werden!") : PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & dateiname & "]") : Refresh()
                UltraGridExcelExporter.Export(DRANZ, dateiname) : System.Diagnostics.Process.Start("excel.exe", """" & dateiname & """")
            Catch ex As Exception
                ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" & dateiname & "'kann nicht geöffnet werden!") : PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
            End Try
            ' This cleanup runs whether or not the export succeeded, so the next F8 saves again.
            iBS_SetStatusText("") : Refresh() : Cursor.Current = Cursors.Arrow : DRANZ_MERKER = False : DRANZ_PANEL.Hide() : DRANZ.Hide()
        Else
            F8.BackColor = F8Farbe : Refresh() : Threading.Thread.Sleep(100)
            L_SETZE_VG() : L_SPEICHERN(PROJEKT_NR) : L_ENDE()
            F8.BackColor = F8_FARBE_H
        End If
    End Sub
    ''' <summary>
    ''' With no project number entered, the user picks a destination: B0 saves to "0" and B1–B3 save
    ''' to template slots vorlage1–3. With a number entered, the project is confirmed, checked in
    ''' KABPRO and then saved to.
    ''' </summary>
    Private Sub tsm_UEBERNAHME_Click(sender As Object, e As EventArgs) Handles tsm_UEBERNAHME.Click
        Dim v1_text As String = "", v2_text As String = "", v3_text As String = ""
        If vorlage1 = "" Then v1_text = "Noch frei" Else v1_text = "Vorlage = '" & vorlage1 & "'"
        If vorlage2 = "" Then v2_text = "Noch frei" Else v2_text = "Vorlage = '" & vorlage2 & "'"
        If vorlage3 = "" Then v3_text = "Noch frei" Else v3_text = "Vorlage = '" & vorlage3 & "'"
        If iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim = "" Then
            ASKText = "" : PutItemID(ASKText, "T0", "In welches Projekt soll die Mittellohnberechnung übernommen werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "[Ggf. schon vorhandene Daten werden überschrieben!]") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Vorlage = '0'") : PutItemID(ASKText, "B1", v1_text) : PutItemID(ASKText, "B2", v2_text) : PutItemID(ASKText, "B3", v3_text) : PutItemID(ASKText, "B4", "Abbruch") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0
            ASK()
            ' Choosing an empty template slot is treated like Abbruch. For example, clicking B2
            ' while vorlage2 is "" gives DollarStatus 3, which becomes 5 and exits.
            If DollarStatus = 2 And vorlage1 = "" Then DollarStatus = 5
            If DollarStatus = 3 And vorlage2 = "" Then DollarStatus = 5
            If DollarStatus = 4 And vorlage3 = "" Then DollarStatus = 5
            If DollarStatus = 5 Then Exit Sub
            ' Any status outside 1–4, including 0 when the dialog is dismissed, reaches no branch
            ' and saves nothing.
            If DollarStatus = 1 Then L_SPEICHERN("0") Else If DollarStatus = 2 Then L_SPEICHERN(vorlage1) Else If DollarStatus = 3 Then L_SPEICHERN(vorlage2) Else If DollarStatus = 4 Then L_SPEICHERN(vorlage3)
        Else
            ASKText = "" : PutItemID(ASKText, "T0", "Soll die Mittellohnberechnung in das Projekt '" & iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim & "' übernommen werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Using myxCmd As New Odbc.OdbcCommand
                    Try
                        myxCmd.Connection = cnnPGMKAIBS
                        ' The query is parameterised with the company from PR_FIRMA and the
                        ' trimmed project number.
                        myxCmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                        myxCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        myxCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim
                        myxCmd.CommandType = CommandType.Text : daKABPR1.SelectCommand = myxCmd : dtKABPR1.Clear() : daKABPR1.Fill(dtKABPR1)
                        ' If no KABPRO row matches, a warning is shown and the form closes without
                        ' saving.
                        If dtKABPR1.Rows.Count = 0 Then
                            ASKText = "" : PutItemID(ASKText, "T0", "Das Projekt '" & iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim & "' ist nicht vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W") : DollarStatus = 0
                            ASK() : Me.Close()
                        Else
                            L_SPEICHERN(iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim)
                        End If
                    Catch ex As Exception
                        ' This also catches exceptions from L_SPEICHERN and shows their message on
                        ' the second line.
                        ASKText = "" : PutItemID(ASKText, "T0", "Die Mittellohnberechnung konnte nicht in das Projekt '" & iBSStr(Me.tsm_UEBERNAHME_PNR.Text).Trim & "' übernommen werden!") : PutItemID(ASKText, "T1", ex.Message) : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
                    End Try
                End Using
            End If
        End If
    End Sub
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' The menu text reflects the two export-type checkboxes. If neither is checked, the text
        ' keeps its previous value.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then tsm_EXCEL.Text = "Export --> Excel+PDF" Else If tsm_EXART_PDF.Checked = True Then tsm_EXCEL.Text = "Export --> PDF" Else If tsm_EXART_EXCEL.Checked = True Then tsm_EXCEL.Text = "Export --> Excel"
    End Sub
    Private Sub tsm_EXCEL_MouseEnter(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseEnter
        If BAUAKTE_PROJEKT = "" Then tsm_EXCEL.ToolTipText = "Übergabe der Mittellohnberechnung nach Excel" Else tsm_EXCEL.ToolTipText = "Übernahme der Mittellohnberechnung nach Excel und ggf. in die Bauakte: " & BAUAKTE_PROJEKT
    End Sub
    Private Sub tsm_EXCEL_MouseLeave(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_EXCEL()
    End Sub
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub
    ''' <summary>
    ''' DRANZ_MERKER is cleared first so that a cancelled run leaves F8 in save mode. OK exports
    ''' with the Bauakte project, Nein exports without it, and "Ausgabe bearbeiten" sets
    ''' DRANZ_MERKER and exports without it, so a later F8 writes the DRANZ grid to Excel. Abbruch
    ''' does nothing.
    ''' </summary>
    Private Sub L_EXCEL()
        DRANZ_MERKER = False
        ' With no Bauakte project, the export starts at once without asking.
        If BAUAKTE_PROJEKT = "" Then L_EXCEL("") : Exit Sub
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Mittellohnberechnung zusätzlich in der Bauakte gespeichert werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", BAUAKTE_PROJEKT) : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Nein") : PutItemID(ASKText, "B2", "Ausgabe bearbeiten") : PutItemID(ASKText, "B3", "Abbruch") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            L_EXCEL(BAUAKTE_PROJEKT)
        ElseIf DollarStatus = 2 Then
            L_EXCEL("")
        ElseIf DollarStatus = 3 Then
            DRANZ_MERKER = True : L_EXCEL("")
        Else
            Exit Sub
        End If
    End Sub
End Class
