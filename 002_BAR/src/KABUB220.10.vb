' Runs a Windows Forms screen for the BGK Ermittlung: it holds ODBC connections, adapters and
' tables, shows grids, and saves the result through L_SPEICHERN. Saving can target the current
' project, template slot "0", one of up to three templates in vorlage1–3, or another project that
' exists in KABPRO. The helper routines at the top move numbers between DataRow fields and the
' editor or combo controls, treating zero as empty. Several flags tie the handlers together:
' StartMerker gates one-time focus on first paint and the tsm_NORM resize, DRANZ_MERKER makes F8
' either export DRANZ to Excel or save, and MerkerÄnderung makes F7 warn before closing without
' saving. Every prompt is built the same way: fill ASKText through PutItemID, reset DollarStatus,
' call ASK, then read DollarStatus.
Imports System.IO
Imports GlobalCollections
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Documents.Report
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every field is given its starting value before InitializeComponent, so these values are
    ''' already in place when the controls are created.
    ''' </summary>
    Public Sub New()
        Me_Text = "BGK Ermittlung [03.03.2024]"
        AppVar = New AppVariable()
        AppFarbe = New AppFarben()
        cnnPGMDBIBS = New Odbc.OdbcConnection()
        cnnPGMKAIBS = New Odbc.OdbcConnection()
        daKAVOR = New Odbc.OdbcDataAdapter()
        dtKAVOR = New DataTable()
        daKASFIT = New Odbc.OdbcDataAdapter()
        dtKASFIT = New DataTable()
        daKABPRO = New Odbc.OdbcDataAdapter()
        dtKABPRO = New DataTable()
        daKABPRZ = New Odbc.OdbcDataAdapter()
        dtKABPRZ = New DataTable()
        cbKABPRZ = New Odbc.OdbcCommandBuilder()
        daKABPR1 = New Odbc.OdbcDataAdapter()
        dtKABPR1 = New DataTable()
        daKABPOS = New Odbc.OdbcDataAdapter()
        dtKABPOS = New DataTable()
        daKABULV = New Odbc.OdbcDataAdapter()
        dtKABULV = New DataTable()
        cbKABULV = New Odbc.OdbcCommandBuilder()
        AKPR = ""
        LEPO = ""
        MEMA = ""
        letztesFeld = False
        P_TRE = True
        ' True until the first Paint has put the cursor into BGEIN; while it is True,
        ' tsm_NORM_Click does nothing.
        StartMerker = True
        ' False makes F8 save; only when this is True does F8 export DRANZ to Excel instead.
        EndeMerker = False
        DRANZ_MERKER = False
        ebene = 1
        nicht_da_oz = True
        nicht_da_no = True
        AKT_FELD = ""
        P_SORT = ""
        ka_gruppe = "A"
        nichts_machen = False
        HITS = 0
        X_POS = 100
        Y_POS = 100
        alte_oz = ""
        neue_oz = ""
        anz_fehl = 0
        rest_ka = ""
        BAUAKTE_PROJEKT = ""
        vorlage1 = ""
        vorlage2 = ""
        vorlage3 = ""
        bgein_zh = 25
        dranz_zh = 25
        MLZFak = 0
        MLBFak = 0
        MLAFak = 0
        MLWFak = 0
        MLKalk = 0
        Faktor_AGK_WUG = 0
        ' Only when this is True does F7 ask before closing; F8's save branch resets it to False.
        MerkerÄnderung = False
        InitializeComponent()
    End Sub

    '##############################################################################################
    '# Deklarationen für Copy & Paste-Programm
#Disable Warning BC42105 ' Funktion "DB2UNEInteger" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Copies an integer column into a numeric editor. Both an empty value (DBNull.ToString gives
    ''' "") and zero leave the editor blank. AndAlso short-circuits, so CInt is never applied to an
    ''' empty field. Example: 0 → blank, 42 → 42.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
#Enable Warning BC42105 ' Funktion "DB2UNEInteger" kann nicht in einen Wert umwandeln.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
#Disable Warning BC42105 ' Funktion "DB2UNELone" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Same as DB2UNEInteger, but the value is read and shown as Long, so numbers beyond the
    ''' Integer range survive.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
#Enable Warning BC42105 ' Funktion "DB2UNELone" kann nicht in einen Wert umwandeln.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
#Disable Warning BC42105 ' Funktion "UCBO2DBInteger" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Writes the combo's value into the row as Integer. With no selection, ue_DBNull decides
    ''' between DBNull and the fallback ue_Wert. Unlike the editor helpers, a selected value of 0 is
    ''' stored as 0, not treated as empty.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
#Enable Warning BC42105 ' Funktion "UCBO2DBInteger" kann nicht in einen Wert umwandeln.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
#Disable Warning BC42105 ' Funktion "UNE2DBDouble" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Writes the editor's value as Double. Nothing, an empty text and zero all count as empty, and
    ''' an empty value becomes DBNull or ue_Wert. Example: editor 0, ue_DBNull False, ue_Wert 1.5 →
    ''' the column receives 1.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
#Enable Warning BC42105 ' Funktion "UNE2DBDouble" kann nicht in einen Wert umwandeln.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
#Disable Warning BC42105 ' Funktion "UNE2DBInteger" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' The nonzero test converts with CDbl, but the stored value is converted with CInt, which
    ''' rounds to the nearest even number on .5 (2.5 → 2, 3.5 → 4). Empty or zero input is handled
    ''' as in UNE2DBDouble.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
#Enable Warning BC42105 ' Funktion "UNE2DBInteger" kann nicht in einen Wert umwandeln.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
#Disable Warning BC42105 ' Funktion "UNE2DBLong" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Long counterpart of UNE2DBInteger. Both the nonzero test and the stored value use CLng, so
    ''' zero becomes DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
#Enable Warning BC42105 ' Funktion "UNE2DBLong" kann nicht in einen Wert umwandeln.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    '# Ende
    '#######################
    Private Sub KABUB220_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' L_START runs before the translation pass, and iBSTranslateControl is then applied to the
        ' whole form.
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub


#Disable Warning BC42105 ' Funktion "L_PB_ANZ" kann nicht in einen Wert umwandeln.
    ''' <summary>
    ''' Switches the status area between progress bar and count label. "AUS" hides UPB and shows
    ''' AnzahlStat. Any other value resets UPB to 0 with Maximum V_MAX and Step 1, so V_MAX single
    ''' steps fill it. UPB_WiN picks between the themed fill and a transparent theme with the
    ''' UPB_FARBE_V/H colours.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
#Enable Warning BC42105 ' Funktion "L_PB_ANZ" kann nicht in einen Wert umwandeln.

        If ART = "AUS" Then
            UPB.Hide()
            AnzahlStat.Visible = True
        Else
            UPB.Value = 0
            UPB.Show()
            AnzahlStat.Visible = False
            UPB.Maximum = V_MAX
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' Flashes F7 by setting F7Farbe, forcing a repaint, waiting 100 ms and restoring F7_FARBE_H;
    ''' F7_Click and F8 use the same pattern. The form is then disposed and both ODBC connections
    ''' are closed.
    ''' </summary>
    Private Sub KABUB220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABUB220_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABUB220_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABUB220_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Paint fires many times, so StartMerker limits the focus step to the first paint. It
        ' opens BGEIN's first row, cell BEZ, in edit mode. Any exception, for example when BGEIN
        ' has no rows yet, is ignored, and the flag is cleared anyway, so the step is not retried.
        If StartMerker = True Then
            Try

                BGEIN.Focus()
                BGEIN.Rows(0).Cells("BEZ").Activated = True
                BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Catch ex As Exception
            End Try
            StartMerker = False
        End If
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GLModule.HardCopy(Me)
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    ''' <summary>
    ''' Resizes the form to 1280×998 at the desktop origin. With unsaved changes it asks first;
    ''' DollarStatus 1 is the first button, B0 "Zurück", which cancels closing. Otherwise L_SETZE_VG
    ''' runs before Close.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        Me.Width = 1280
        Me.Height = 998
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        If MerkerÄnderung Then
            ' Prompt protocol used throughout: T0–T5 are text lines, B0–B5 are button captions
            ' with "" for unused buttons, and BI is an icon code. As the handling of the result
            ' shows, ASK sets DollarStatus to the 1-based number of the button pressed (B0 → 1).
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie haben Gemeinkosten geändert!")
            UFModule.PutItemID(ASKText, "T1", "Diese Änderungen aber nicht ins Projekt übernommen (-->F8).")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "Zurück")
            UFModule.PutItemID(ASKText, "B1", "OK")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            ' Resetting DollarStatus before ASK keeps an earlier dialog's result from being
            ' mistaken for this one's.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                F7.BackColor = F7_FARBE_H
                Exit Sub
            End If
        End If
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub

    ''' <summary>
    ''' Forwards to the menu item, so the toolbar button gets the same StartMerker guard and sizing.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Ignored until the first Paint has run. It puts the window back to 1100×800 at 0,0 with the
    ''' vertical splitter at 630, then calls L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1100
        Me.Height = 800
        SPLITTER_VER.SplitterDistance = 630
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' F8 has two roles chosen by DRANZ_MERKER: export the DRANZ grid to an Excel file and open it,
    ''' or save the BGK Ermittlung to PROJEKT_NR.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim datei As String = ""
        If DRANZ_MERKER Then
            Cursor.Current = Cursors.WaitCursor
            DRANZ_PANEL.Width = 620
            DRANZ_PANEL.Height = 508
            DRANZ_PANEL.Location = New Point(0, 0)
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & datei & "]")
            Refresh()
            ' The export file is per user: TMPDIR followed by AppVar.BENUTZER and ".xls".
            datei = TMPDIR & AppVar.BENUTZER & ".xls"
            Try
                ' The old file is deleted so the export starts clean. If deleting fails, for
                ' example because the file is open in Excel, a warning is shown but the export
                ' below is still attempted, and its own catch reports any second failure.
                If File.Exists(datei) Then File.Delete(datei)
            Catch ex As Exception
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Datei '" & datei & "'kann nicht geöffnet werden!")
                UFModule.PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & datei & "]")
                Refresh()
                ' Writes DRANZ to the file, then starts Excel with the path in quotes so spaces in
                ' TMPDIR or the user name do not split the argument.
                UltraGridExcelExporter.Export(DRANZ, datei)
                Process.Start("excel.exe", """" & datei & """")
            Catch ex As Exception
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Datei '" & datei & "'kann nicht geöffnet werden!")
                UFModule.PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            Me.iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            ' After exporting, the flag and the DRANZ panel are reset, so the next F8 saves again.
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()
        Else
            ' Save branch. MerkerÄnderung is cleared before L_SPEICHERN, so a following F7 no
            ' longer warns about unsaved changes; focus then returns to BGEIN.
            F8.BackColor = F8Farbe
            Refresh()
            System.Threading.Thread.Sleep(100)
            L_SETZE_VG()
            MerkerÄnderung = False
            L_SPEICHERN(PROJEKT_NR)
            BGEIN.Focus()
            F8.BackColor = F8_FARBE_H
        End If
    End Sub

    ''' <summary>
    ''' Chooses where L_SPEICHERN writes. Each template slot with an empty name shows "Noch frei" as
    ''' its button caption.
    ''' </summary>
    Private Sub tsm_UEBERNAHME_Click(sender As Object, e As EventArgs) Handles tsm_UEBERNAHME.Click
        Dim vorlageText1 As String = ""
        Dim vorlageText2 As String = ""
        Dim vorlageText3 As String = ""
        If vorlage1 = "" Then
            vorlageText1 = "Noch frei"
        Else
            vorlageText1 = "Vorlage = '" & vorlage1 & "'"
        End If
        If vorlage2 = "" Then
            vorlageText2 = "Noch frei"
        Else
            vorlageText2 = "Vorlage = '" & vorlage2 & "'"
        End If
        If vorlage3 = "" Then
            vorlageText3 = "Noch frei"
        Else
            vorlageText3 = "Vorlage = '" & vorlage3 & "'"
        End If
        ' If no project number is typed in tsm_UEBERNAHME_PNR, the user picks a target from slot
        ' "0", the three templates, or Abbruch (B4 → DollarStatus 5).
        If GLModule.iBSStr(tsm_UEBERNAHME_PNR.Text).Trim() = "" Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "In welches Projekt soll die BGK Ermittlung übernommen werden?")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "[Ggf. schon vorhandene Daten werden überschrieben!]")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "Vorlage = '0'")
            UFModule.PutItemID(ASKText, "B1", vorlageText1)
            UFModule.PutItemID(ASKText, "B2", vorlageText2)
            UFModule.PutItemID(ASKText, "B3", vorlageText3)
            UFModule.PutItemID(ASKText, "B4", "Abbruch")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Picking a free template slot is turned into 5 and treated like Abbruch. Example:
            ' vorlage2 is "", the user presses B2 (DollarStatus 3) → 5 → nothing is saved. Values
            ' 1–4 then map to "0", vorlage1, vorlage2 and vorlage3.
            If DollarStatus = 2 And vorlage1 = "" Then DollarStatus = 5
            If DollarStatus = 3 And vorlage2 = "" Then DollarStatus = 5
            If DollarStatus = 4 And vorlage3 = "" Then DollarStatus = 5
            If DollarStatus = 5 Then Exit Sub
            If DollarStatus = 1 Then
                L_SPEICHERN("0")
            ElseIf DollarStatus = 2 Then
                L_SPEICHERN(vorlage1)
            ElseIf DollarStatus = 3 Then
                L_SPEICHERN(vorlage2)
            ElseIf DollarStatus = 4 Then
                L_SPEICHERN(vorlage3)
            End If
        Else
            ' With a project number typed, the user confirms first; only OK (DollarStatus 1) goes
            ' on to the lookup.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Soll die BGK Ermittlung in das Projekt '" & GLModule.iBSStr(tsm_UEBERNAHME_PNR.Text).Trim() & "' übernommen werden?")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Abbruch")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Using cmd As New Odbc.OdbcCommand()
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        ' The project is looked up by company PR_FIRMA and the trimmed number,
                        ' passed as ODBC parameters in the order of the ? markers.
                        cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = GLModule.iBSStr(tsm_UEBERNAHME_PNR.Text).Trim()
                        cmd.CommandType = CommandType.Text
                        daKABPR1.SelectCommand = cmd
                        daKABPR1.Fill(dtKABPR1)
                        ' No matching KABPRO row means the project does not exist: a warning is
                        ' shown and the form closes. Otherwise the data is saved under that
                        ' number.
                        If dtKABPR1.Rows.Count = 0 Then
                            ASKText = ""
                            UFModule.PutItemID(ASKText, "T0", "Das Projekt '" & GLModule.iBSStr(tsm_UEBERNAHME_PNR.Text).Trim() & "' ist nicht vorhanden!")
                            UFModule.PutItemID(ASKText, "T1", "")
                            UFModule.PutItemID(ASKText, "T2", "")
                            UFModule.PutItemID(ASKText, "T3", "")
                            UFModule.PutItemID(ASKText, "T4", "")
                            UFModule.PutItemID(ASKText, "T5", "")
                            UFModule.PutItemID(ASKText, "B0", "OK")
                            UFModule.PutItemID(ASKText, "B1", "")
                            UFModule.PutItemID(ASKText, "B2", "")
                            UFModule.PutItemID(ASKText, "B3", "")
                            UFModule.PutItemID(ASKText, "B4", "")
                            UFModule.PutItemID(ASKText, "B5", "")
                            UFModule.PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.Close()
                        Else
                            L_SPEICHERN(GLModule.iBSStr(tsm_UEBERNAHME_PNR.Text).Trim())
                        End If
                    Catch ex As Exception
                        ASKText = ""
                        UFModule.PutItemID(ASKText, "T0", "Die BGK Ermittlung konnte nicht übernommen werden!")
                        UFModule.PutItemID(ASKText, "T1", ex.Message)
                        UFModule.PutItemID(ASKText, "T2", "")
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")
                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")
                        UFModule.PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()
                    End Try
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reopens the Optionen menu and its export-type submenu after the click, so the user can keep
    ''' choosing export types.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Switches the UTOOLTIP component to match the menu check, then reopens Optionen and its
    ''' tsm_GRAD submenu.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Sets the export caption each time the Funktionen menu is entered. If neither PDF nor Excel
    ''' is checked, the previous caption stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXPORT.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXPORT.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXPORT.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' One of five mutually exclusive options tsm_08–tsm_12. If this item reads unchecked on entry,
    ''' it is checked again and the handler stops without calling L_ANZ, so the current choice
    ''' cannot be cleared. Otherwise the other four are unchecked and L_ANZ runs. The submenu is
    ''' reopened either way.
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
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the selected item.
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
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_10 as the selected item.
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
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_11 as the selected item.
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
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_12 as the selected item.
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
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tooltip names the Bauakte project only when BAUAKTE_PROJEKT is set; MouseLeave clears it
    ''' again.
    ''' </summary>
    Private Sub tsm_EXPORT_MouseEnter(sender As Object, e As EventArgs) Handles tsm_EXPORT.MouseEnter
        If BAUAKTE_PROJEKT = "" Then
            tsm_EXPORT.ToolTipText = "Export nach Excel oder PDF."
        Else
            tsm_EXPORT.ToolTipText = "Export nach Excel oder PDF und ggf. in die Bauakte: " & BAUAKTE_PROJEKT
        End If
    End Sub

    Private Sub tsm_EXPORT_MouseLeave(sender As Object, e As EventArgs) Handles tsm_EXPORT.MouseLeave
        tsm_EXPORT.ToolTipText = ""
    End Sub

End Class
