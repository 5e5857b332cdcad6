' Part of a form that shows and recalculates project surcharge factors, kept in the grid ZFANZ,
' with extra actions for restoring, printing and Excel export. The form holds two ODBC connections
' and a set of adapter/table pairs, and closes both connections when it closes. The F-key buttons
' change role with state: while the print panel is open, F7 cancels and F8 prints; when
' DRANZ_MERKER is set, F8 exports the DRANZ grid to Excel; otherwise F8 reloads and recalculates.
' Factors for rows with ART "S" can be derived from the SK_PRO and LN_PRO percentages, followed by
' L_RECHNEN. StartMerker keeps some handlers quiet until the form has painted once.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Report.Layout
Imports Infragistics.Documents.Report
Imports Infragistics.Win.Layout
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Report.Graphics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports System.IO
Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "Projektzuschlagsfaktoren [03.03.2024]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are closed in KABZG220_FormClosed, after the form has been disposed.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Each OdbcDataAdapter is paired with the DataTable declared right after it, matched by the
    ''' shared name suffix.
    ''' </summary>
    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABPOS_F As New OdbcDataAdapter
    Dim dtKABPOS_F As New DataTable
    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New DataTable
    Dim daKABAOP As New OdbcDataAdapter
    Dim dtKABAOP As New DataTable
    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABULV As New OdbcDataAdapter
    Dim dtKABULV As New DataTable

    Private AKPR As String = ""
    Private LEPO As String = ""
    Private KAFI As String = ""
    Private MEMA As String = ""

    Private letztesFeld As Boolean = False
    ''' <summary>
    ''' True until the first Paint event. SplitterMoved and CB_EFB_CheckedChanged return at once
    ''' while it is set, so changes made during setup trigger no messages or recalculation.
    ''' </summary>
    Private StartMerker As Boolean = True
    ''' <summary>
    ''' When True, the next F8 click exports the DRANZ grid to Excel instead of recalculating.
    ''' F8_Click sets it back to False afterwards.
    ''' </summary>
    Private DRANZ_MERKER As Boolean = False

    Private BAUAKTE_PROJEKT As String = ""
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private ka_gruppe As String = "A"
    Private nichts_machen As Boolean = False

    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100

    '### DRUCK #############################
    Private dranz_zh As Integer = 25

    Private UkaVorhanden As Boolean = False

    Private KeineEvents As Boolean = False

    Dim LLDRUCK As New DataSet
    ''' <summary>
    ''' Set by F8_MouseDown only while the print panel is open. True for a right click, False for a
    ''' left click.
    ''' </summary>
    Private LLDesignerAufrufen As Boolean = False

    Private DruckVorlage As String = ""

    Dim ZFAKOriginal As Decimal = 0

    Dim mwst_satz As Decimal = 19

    ''' <summary>
    ''' Sets every direct child control of the form to 8-point Microsoft Sans Serif, then gives a
    ''' fixed group of total and summary fields a 9-point font in the same style. Only top-level
    ''' controls in Me.Controls are touched, so controls nested inside panels keep their own font.
    ''' If SCHRIST is neither "Bold" nor "Regular" and tsm_SCHRIST is unchecked, nothing changes.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each Me_CTRL As Control In Me.Controls
                Me_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_NET.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_GEM.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_BGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_AGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_WUG.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_GES.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_DIF.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_K.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_F.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_D.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_FIK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_UML.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_NEP.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            SK_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each Me_CTRL As Control In Me.Controls
                Me_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_NET.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_GEM.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_BGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_AGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_WUG.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_GES.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            KA_DIF.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_K.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_F.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_D.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_FIK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_UML.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            GESAMT_NEP.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            SK_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)

        ElseIf SCHRIST = "Regular" Then

            For Each Me_CTRL As Control In Me.Controls
                Me_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
            ' A_PROJEKT gets no 9-point font in this branch, so it keeps the 8-point regular font
            ' set by the loop above.
            KA_NET.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_GEM.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_BGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_AGK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_WUG.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_GES.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            KA_DIF.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_K.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_F.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_D.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_FIK.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_UML.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            GESAMT_NEP.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            SK_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)

        End If

    End Sub
    ''' <summary>
    ''' Flashes F7 in its press colour for 100 ms and calls L_SETZE_VG. It then disposes the form
    ''' and closes both ODBC connections. Every close path ends here, including F7 and tsm_ENDE.
    ''' </summary>
    Private Sub KABZG220_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '#########################################################################################################################
        '### FORM-OBERFLÄCHE ZEICHNEN                                                                                          ###
        '#########################################################################################################################
        F7.BackColor = F7Farbe
        ' Refresh repaints right away, so the colour change is visible before Sleep blocks the UI
        ' thread.
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        '#########################################################################################################################
        '### FORM DISPOSE                                                                                                       ###
        '#########################################################################################################################
        Me.Dispose()
        ''##################################################################
        ''### DATENBANKCONNECTION WIEDER SCHLIESSEN                       ###
        ''##################################################################
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABZG220_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
    End Sub
    Private Sub KABZG220_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
    End Sub
    ''' <summary>
    ''' Puts the cursor into the ZFAK cell of the first grid row in edit mode. With an empty grid,
    ''' Rows(0) throws and the Catch only focuses the grid.
    ''' </summary>
    Private Sub XXX_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ZFANZ.Focus()
            ZFANZ.Rows(0).Cells("ZFAK").Activated = True
            ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
            ZFANZ.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Only the first Paint clears StartMerker; every later Paint returns at once.
    ''' </summary>
    Private Sub KABZG220_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
    End Sub

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

#Region "Controlevents"
    Private Sub cnm218_Rechner_Click(sender As Object, e As System.EventArgs) Handles cnm218_Rechner.Click
        '####################################
        '### RECHNER STARTEN                ###
        '####################################
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As System.EventArgs) Handles cnm218_Editor.Click
        '####################################
        '### EDITOR STARTEN                 ###
        '####################################
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub
    Private Sub tsmFernwartung_Click(sender As System.Object, e As System.EventArgs) Handles tsmFernwartung.Click
        ' Forwards to the tsm_FAVI menu item by raising its click.
        Call tsm_FAVI.PerformClick()
    End Sub
    ''' <summary>
    ''' Ignores moves before the first paint, then shows the current SplitterDistance in the status
    ''' bar.
    ''' </summary>
    Private Sub SPLITTER_HOR_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs)
        If StartMerker = True Then Exit Sub
        Me.iBS_SetStatusText("Maskenteiler Horizontal [Standardwert = 301] = " & SPLITTER_HOR.SplitterDistance)
        Refresh()
    End Sub
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub
    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub
    Private Sub tsb_EDITOR_Click(sender As System.Object, e As System.EventArgs) Handles tsb_EDITOR.Click
        Call EDITOR()
    End Sub
    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Asks for confirmation before reloading the factors with L_HOLE_KA. If ASK leaves
    ''' DollarStatus at 2, nothing is reloaded; any other value goes ahead.
    ''' </summary>
    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        ' The dialog is built as keyed items in ASKText: texts T0 to T5, button captions B0 to B5,
        ' and BI. DollarStatus is reset to 0 before ASK so an earlier result cannot be read.
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Originalzuschlagsfaktoren wieder hergestellt werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        Call ASK()
        If DollarStatus = 2 Then
            Exit Sub
        End If
        Call L_HOLE_KA()
    End Sub
    ''' <summary>
    ''' While the print panel is open the caption is "F7: Abbruch": the click hides the panel,
    ''' restores the caption and re-enables F11, F5 and F2. Otherwise it flashes the button and
    ''' closes the form, which runs FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        If F7.Text = "F7: Abbruch" Then
            PANEL_DRUCK.Hide()
            F7.Text = "F7: Ende"
            F11.Enabled = True
            F5.Enabled = True
            F2.Enabled = True
            Exit Sub
        End If
        '#########################################################################################################################
        '### FORM-OBERFLÄCHE ZEICHNEN                                                                                          ###
        '#########################################################################################################################
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        '#########################################################################################################################
        '### FORM DISPOSE                                                                                                      ###
        '#########################################################################################################################
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs only while the print panel is open. A right click asks for the designer and a left
    ''' click does not; other buttons leave the flag as it was. A WinForms button raises Click only
    ''' for the left button, so PerformClick is needed for the others.
    ''' </summary>
    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        If F7.Text = "F7: Abbruch" Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    LLDesignerAufrufen = True

                Case Windows.Forms.MouseButtons.Left
                    LLDesignerAufrufen = False

                Case Else
            End Select
            If e.Button <> Windows.Forms.MouseButtons.Left Then F8.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Has three modes, checked in this order: with the print panel open it prints via L_AUSGABE
    ''' and closes the panel; with DRANZ_MERKER set it exports DRANZ to Excel; otherwise it reloads
    ''' and recalculates.
    ''' </summary>
    Private Sub F8_Click(sender As System.Object, e As System.EventArgs) Handles F8.Click
        Dim EXCEL_FILE As String = ""

        If F7.Text = "F7: Abbruch" Then
            Call L_AUSGABE()
            PANEL_DRUCK.Hide()
            F7.Text = "F7: Ende"
            F11.Enabled = True
            F5.Enabled = True
            F2.Enabled = True
            Exit Sub
        End If

        If DRANZ_MERKER = True Then
            Cursor.Current = Cursors.WaitCursor
            DRANZ_PANEL.Width = 780
            DRANZ_PANEL.Height = 269
            DRANZ_PANEL.Location = New Point(0, 0)
            ' Plain concatenation, so TMPDIR must end with a path separator. For a user "ABC" the
            ' file is TMPDIR plus "ABC.xls".
            EXCEL_FILE = TMPDIR & AppVar.BENUTZER & ".xls"
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL_FILE & "]")
            Refresh()

            ' Removes the previous export first. If the file is locked, the message is shown but
            ' the export below is still attempted.
            Try
                If File.Exists(EXCEL_FILE) Then
                    File.Delete(EXCEL_FILE)

                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCEL_FILE & "'kann nicht geöffnet werden!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                Call ASK()
            End Try

            ' Export and Excel start-up errors are swallowed. The panel is hidden and the flag is
            ' reset either way.
            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL_FILE & "]")
                Refresh()
                UltraGridExcelExporter.Export(DRANZ, EXCEL_FILE)
                System.Diagnostics.Process.Start("excel.exe", """" & EXCEL_FILE & """")
            Catch ex As Exception
            End Try

            Me.iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow
            ' Clearing the flag makes the next F8 click recalculate again.
            DRANZ_MERKER = False
            DRANZ_PANEL.Hide()
            DRANZ.Hide()
            Exit Sub
        End If

        '#########################################################################################################################
        '### FORM-OBERFLÄCHE ZEICHNEN                                                                                          ###
        '#########################################################################################################################
        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        ' Order matters: L_NR, then L_HOLE_PS, then L_HOLE_KA run before the optional views, which
        ' are shown only when their check boxes are ticked.
        Call L_NR()
        Call L_HOLE_PS()
        Call L_HOLE_KA()
        F8.BackColor = F8_FARBE_H
        If CB_HKA.Checked = True Then
            Call L_HKA_ANZ()
        End If

        If CB_KA0.Checked = True Then
            Call L_KA0_ANZ()
        End If
    End Sub

    ''' <summary>
    ''' Unchecking only disables the two percentage fields. Checking enables them, shows a notice,
    ''' and overwrites ZFAK in every row with ART "S" with the derived factor, then calls L_RECHNEN.
    ''' </summary>
    Private Sub CB_EFB_CheckedChanged(sender As Object, e As EventArgs) Handles CB_EFB.CheckedChanged

        If StartMerker = True Then Exit Sub

        If CB_EFB.Checked = False Then
            SK_PRO.Enabled = False
            LN_PRO.Enabled = False
        Else
            SK_PRO.Enabled = True
            LN_PRO.Enabled = True

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Zuschlagsfaktoren für Lohn werden aus den EFB Prozentsätzen berechnet!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()

            ' Factor = 1 + (SK_PRO + LN_PRO) / 100, rounded to 6 decimals away from zero. Example:
            ' 12.5 and 7.25 give 1 + 19.75 / 100 = 1.1975.
            Dim LN_GES_ZFAK As Decimal = Math.Round(1 + ((SK_PRO.Value + LN_PRO.Value) / 100), 6, MidpointRounding.AwayFromZero)

            Try
                For Each Neu_Zeile As UltraGridRow In ZFANZ.Rows
                    If Neu_Zeile.Cells("ART").Value = "S" Then
                        Neu_Zeile.Cells("ZFAK").Value = LN_GES_ZFAK
                    End If
                Next

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try

            Call L_RECHNEN()

        End If
    End Sub

    ''' <summary>
    ''' Recomputes the ART "S" factors with the same formula whenever SK_PRO loses focus, without
    ''' checking CB_EFB. It then recalculates and returns focus to ZFANZ.
    ''' </summary>
    Private Sub SK_PRO_Leave(sender As Object, e As EventArgs) Handles SK_PRO.Leave

        Dim LN_GES_ZFAK As Decimal = Math.Round(1 + ((SK_PRO.Value + LN_PRO.Value) / 100), 6, MidpointRounding.AwayFromZero)

        Try
            For Each Neu_Zeile As UltraGridRow In ZFANZ.Rows
                If Neu_Zeile.Cells("ART").Value = "S" Then
                    Neu_Zeile.Cells("ZFAK").Value = LN_GES_ZFAK
                End If
            Next

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        Call L_RECHNEN()

        ZFANZ.Focus()
    End Sub

    ''' <summary>
    ''' Same recalculation as SK_PRO_Leave, triggered when LN_PRO loses focus.
    ''' </summary>
    Private Sub LN_PRO_Leave(sender As Object, e As EventArgs) Handles LN_PRO.Leave

        Dim LN_GES_ZFAK As Decimal = Math.Round(1 + ((SK_PRO.Value + LN_PRO.Value) / 100), 6, MidpointRounding.AwayFromZero)

        Try
            For Each Neu_Zeile As UltraGridRow In ZFANZ.Rows
                If Neu_Zeile.Cells("ART").Value = "S" Then
                    Neu_Zeile.Cells("ZFAK").Value = LN_GES_ZFAK
                End If
            Next

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        Call L_RECHNEN()

        ZFANZ.Focus()
    End Sub

    ''' <summary>
    ''' Runs L_HKA_ANZ on every click, whether the box ends up checked or unchecked. F8 calls it
    ''' only when CB_HKA is checked.
    ''' </summary>
    Private Sub CB_HKA_Click(sender As Object, e As EventArgs) Handles CB_HKA.Click
        Call L_HKA_ANZ()
    End Sub

#End Region

End Class
