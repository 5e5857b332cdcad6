' Handles the form-level behaviour of a print dialog: keys and buttons, output-target check boxes,
' the info window and closing. ProcessDialogKey routes F5, F7/Escape and F8 to their buttons. F8
' checks the Ziel-EP count through L_NR, asks for confirmation, then runs L_DRUCKEN and closes. F5
' stamps a comment into the selected template's .LST file and then runs L_DRUCKEN with
' LLDesignerAufrufen set. F7 either clears drucken_aktiv or ends the form through L_ENDE, which
' also closes both ODBC connections. The five output check boxes behave as one exclusive group,
' and CB_BA is enabled only for PDF output.
Imports Infragistics.Win
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Public Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "601 - Anlage 4.1 DB Kalkulationsschlußblatt [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in L_ENDE; cnnPGMKAIBS is the one tsm_INFO_Click queries for the
    ''' global KAVOR row.
    ''' </summary>
    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Window origin used by tsm_NORM_Click, which resets both to 0 before moving the form.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPRZ As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New System.Data.Odbc.OdbcCommandBuilder
    Dim daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daFISTAMM As New System.Data.Odbc.OdbcDataAdapter
    Dim dtFISTAMM As New DataTable
    Dim daGLSL_UST As New System.Data.Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' Starts True; while it stays True, tsm_SCHRIST_CheckedChanged ignores toggles of the
    ''' bold-font menu item.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim LLDRUCK As New DataSet
    Dim LLDesignerAufrufen As Boolean = False
    ''' <summary>
    ''' When True, F7 only clears this flag instead of closing the form; F5_Click resets it to False
    ''' after printing.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim AnzahlMarkierterPositionen As Integer = 0
    Dim mwst_satz As Decimal = 19
    Dim ControlAnz As Integer = 0
    Dim DruckVorlage As String = ""

    ''' <summary>
    ''' Only the form's direct children in Me.Controls are changed, not controls nested inside
    ''' containers. Bold wins if SCHRIST is "Bold" or the menu item is checked, so unchecking the
    ''' item does not go back to regular while SCHRIST is "Bold". Any other SCHRIST value with the
    ''' item unchecked leaves the fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then


            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked Then


            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then


            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' L_SETZE_VG runs first, while the form and its controls still exist; after Dispose both ODBC
    ''' connections are closed, and Close is called last.
    ''' </summary>
    Private Sub L_ENDE()
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub
    Private Sub KAL601_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        BGK_EIN.Focus()
    End Sub
    Private Sub KAL601_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As System.EventArgs) Handles MyBase.SizeChanged
        ' Minimizing is refused only when the form runs modally; a non-modal form may be minimized
        ' freely.
        If Me.Modal Then

            If Me.WindowState = FormWindowState.Minimized Then
                ' ASKText is rebuilt from scratch for BAR_Subs.ASK: T0 to T5 hold the text lines,
                ' B0 to B5 the button captions, with only "OK" filled in here.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
                UFModule.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                BAR.BAR_Subs.ASK()
                ' Restores the window right after the message, so the modal form never stays
                ' minimized.
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub
    Private Sub KAL601_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        L_START()
        Call iBSTranslateControl(Me)
        BGK_EIN.Focus()
    End Sub
    Private Sub KAL601_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Flashes the F7 button for 100 ms as visual feedback when the form closes by any route.
        F7.BackColor = F7Farbe
        Call Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only the bare keys match, because keyData carries modifier bits, so for example Shift+F5
    ''' falls through to the base class. Returning True marks the key as handled. The Control and
    ''' End branches do nothing and also reach the base call.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
            'STRG abfangen z.B. für die Aufteilung aktualisieren
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            Call F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
            'End abfangen z.B. für die Aufteilung aktualisieren
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        If (keyData = System.Windows.Forms.Keys.Enter) Then


            ' Enter becomes Tab only when LParam equals this fixed marker value; every other Enter
            ' goes to the base handler unchanged.
            If (msg.LParam.ToInt32() = 20080415) Then

                System.Windows.Forms.SendKeys.Send("{TAB}")

                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub F5_MouseDown(sender As Object, e As MouseEventArgs) Handles F5.MouseDown
        ' Triggers the button's click action as soon as the mouse button goes down.
        F5.PerformClick()
    End Sub
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim old_color As Color = Color.Black

        ' Flashes F5 in the F8 colour for 100 ms, then restores the colour it had before.
        old_color = F5.BackColor
        F5.BackColor = F8Farbe
        Call Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = old_color
        Call Refresh()
        ' Marks this print run as a designer call before L_DRUCKEN runs; the F8 path sets the same
        ' flag to False.
        LLDesignerAufrufen = True
        Try
            Dim Bestandteile As String()
            ' DD_DV holds entries like "NAME-->description"; the part before "-->" is the template
            ' name, so "NAME-->description" gives the file NAME.LST in DRUCKVORLAGEN.
            Bestandteile = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

            Dim kommentar As New GL.LLKommentar
            Dim sMetaDaten As String = ""

            ' The implicit date-to-string conversion depends on the culture; the Substring calls
            ' assume a "dd.MM.yyyy HH:mm:ss" layout and take "dd.MM.yyyy" and "HH:mm". A shorter
            ' string throws, and the empty Catch skips the comment while printing still goes
            ' ahead.
            Dim timestamp As String = System.DateTime.Now
            kommentar.SchreibeKommentar(DRUCKVORLAGEN & "\" & Bestandteile(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & timestamp.Substring(0, 10) & " · " & timestamp.Substring(11, 5) & "]", sMetaDaten)
        Catch exc As Exception
        End Try

        L_DRUCKEN()

        ' Printing has finished at this point, so the flag and the progress display (L_PB_ANZ
        ' "AUS") are reset.
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)

    End Sub
    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Call Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' While a print is marked active, F7 acts as cancel and only clears the flag; otherwise it
        ' ends the form.
        If drucken_aktiv Then
            drucken_aktiv = False
        Else
            L_ENDE()
        End If
    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Marks a normal print run without the designer before L_DRUCKEN is called.
        LLDesignerAufrufen = False

        F8.BackColor = F8Farbe
        Call Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        L_SETZE_VG()
        ' Reset before L_NR, because the check below reads whatever count L_NR leaves in
        ' AnzahlZielEP.
        AnzahlZielEP = 0
        L_NR()
        If AnzahlZielEP > 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Das Projekt enthält '" & AnzahlZielEP & "' Positionen mit Ziel-EP's!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "Soll die Liste trotz eventueller daraus resultierenden Differenzen erzeugt werden?")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            BAR.BAR_Subs.ASK()
            AnzahlZielEP = 0
            ' A DollarStatus above 1 after the question aborts before printing; otherwise the list
            ' is printed and the form closes.
            If DollarStatus > 1 Then Exit Sub
        End If

        L_DRUCKEN()
        Me.Close()
    End Sub
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            ' The right button opens the designer through F5, which stays disabled where L_START
            ' disabled it.
            Case System.Windows.Forms.MouseButtons.Right

                ' F5 is enabled only for administrators or when AppVar.LL_MitDesigner is set.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True

                F5.PerformClick()
            Case System.Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False

                F8.PerformClick()
        End Select

    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click


        L_ENDE()

    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        ' Clicking an already checked box would uncheck it, so it is re-checked and nothing else
        ' changes; the five boxes therefore act like radio buttons with exactly one checked.
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
            Exit Sub
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Without a BAUAKTE value CB_BA keeps its previous enabled state; with one, PDF is the
            ' only output that enables it.
            If BAUAKTE = "" Then
                Exit Sub
            End If
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If

        End If

    End Sub
    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
            Exit Sub
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            ' As with PDF, an empty BAUAKTE leaves CB_BA untouched; otherwise it is disabled.
            If BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False

        End If

    End Sub
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
            Exit Sub
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Printer and Excel outputs disable CB_BA regardless of BAUAKTE.
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
            Exit Sub
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
            Exit Sub
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False

        End If

    End Sub
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdKAI As New System.Data.Odbc.OdbcCommand
        cmdKAI.Parameters.Clear()
        Try
            cmdKAI.Connection = cnnPGMKAIBS
            ' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE"); its DRVOR column
            ' is a tagged string from which the INFO directory is taken with GetItemID.
            cmdKAI.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAI.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAI.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAI.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAI
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            ' Without the global row the user is told the directory is missing and no info window
            ' opens. The Finally block still disposes the command on this Exit Sub.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                BAR.BAR_Subs.ASK()
                Exit Sub
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\601 Anlage 4.1 DB Kalkulationsschlußblatt"
            End If
        Catch ex As Exception
        Finally
            If Not cmdKAI Is Nothing Then cmdKAI.Dispose()
        End Try

        Dim frmFHBINFO As ANZINFO = New ANZINFO

        ' Owned by this form, so the info window stays above it and is minimized and closed with
        ' it.
        Me.AddOwnedForm(frmFHBINFO)

        frmFHBINFO.ShowInTaskbar = True
        frmFHBINFO.Text = Me.Text
        Try
            frmFHBINFO.Show()
            frmFHBINFO.Activate()
        Catch ex As Exception
            Dim ST As New StackTrace
            ' Errors while showing the window are passed to Fehlermeldung together with the stack
            ' trace instead of propagating.
            Dim New_error As New Fehlermeldung(ST, ex, False, "")
        Finally

        End Try

    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        ' Restores the window to the top-left corner at a fixed size of 761 by 570 pixels.
        Me.SetDesktopBounds(x_pos, y_pos, 761, 570)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then
            Exit Sub
        End If
        L_SCHRIST()
        ' Reopens the options menu after the font change, so the user sees the item's new check
        ' state.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        ' Hovering highlights the button with the bold font and also moves keyboard focus to it;
        ' MouseLeave restores the colour and the FTAf0 font.
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


End Class
