' A print form for one report. On Load, L_START opens two ODBC connections, sets fonts, colours
' and size, runs the L_HOLE_ helpers, fills the printer list and loads the KABPOS and KABKOA
' tables, then enables or disables the options. The output checkboxes act as one choice, and CB_BA
' can only be enabled while PDF output is chosen. F8 calls L_SETZE_VG, prints through L_DRUCKEN
' and closes the form. F5 first stamps the selected template's .LST file and then prints with
' LLDesignerAufrufen set. F7 or Escape either clears DruckenAktiv or ends the form through L_ENDE.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.CellClickAction
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports System.Runtime.InteropServices
Imports GL

Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"
    Private Me_Text As String = "374 - Minder/Mehrmengenertrag [03.03.2024]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0
    Friend WithEvents daKAVOR As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKAVOR As New DataTable
    Friend WithEvents daKABPRO As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABPRO As New DataTable
    Friend WithEvents daKABPRZ As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABPRZ As New DataTable
    Friend WithEvents cbKABPRZ As New Odbc.OdbcCommandBuilder
    Friend WithEvents daKABKA1 As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABKA1 As New DataTable
    Friend WithEvents daKABPOS As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABPOS As New DataTable
    Friend WithEvents daKABTL As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABTL As New DataTable
    Friend WithEvents daKABEKT As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABEKT As New DataTable
    Friend WithEvents daKABMED As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKABMED As New DataTable
    Friend WithEvents daFISTAMM As New Odbc.OdbcDataAdapter
    Friend WithEvents dtFISTAMM As New DataTable
    Friend WithEvents daGLSL_UST As New Odbc.OdbcDataAdapter
    Friend WithEvents dtGLSL_UST As New DataTable
    Private BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' Stays True while L_START runs and is cleared at its end, so it remains True if L_START
    ''' leaves early after a failed table load.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private LLDRUCK As New DataSet
    ''' <summary>
    ''' Set True by F5 and by a right click on F8, and set False by F8, before L_DRUCKEN reads the
    ''' print settings.
    ''' </summary>
    Private LLDesignerAufrufen As Boolean = False
    ''' <summary>
    ''' Lets F7 act as a cancel: while this is True, pressing F7 only clears it instead of closing
    ''' the form.
    ''' </summary>
    Private DruckenAktiv As Boolean = False
    Private AnzahlMarkierterPositionen As Integer = 0
    Private mwst_satz As Decimal = 19
    Private ControlAnz As Integer = 0
    Private DruckVorlage As String = ""
    Private DSUM_KA As Decimal = 0
    Private DSUM_GES As Decimal = 0

    Private DRKA As String = ""
    Private KANummer As String = ""
    Private KABez As String = ""
    Private KAArt As String = ""
    Private KAEFB As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must run before the form is used, because it opens both connections that the adapters below
    ''' depend on. It ends by moving focus to F8, so Enter or a click prints straight away.
    ''' </summary>
    Sub L_START()

        Call L_SCHRIST()

        Call PALAB(Me)

        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()

        ' StartMerker is True for the whole set-up and is only cleared after every step below has
        ' succeeded.
        StartMerker = True
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' A connection that fails to open is not reported here; DollarStatus is set to -999 and
        ' start-up goes on. The first table load then fails and ends L_START early.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        '###########################################

        Me.Text = Me_Text 'Formular-Titel festsetzen
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' On short screens the form is shrunk to fit, and Panel1 is anchored so that it does not
        ' stretch with the height. For example, a SCREEN_VER of 540 gives a form height of 490.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        ' The four L_HOLE_ helpers run after the colours are set and before the printer list is
        ' filled.
        Call L_HOLE_VG()
        Call L_HOLE_PR()
        Call L_HOLE_DV()
        Call L_HOLE_BA()
        H_KML.Appearance.ForeColor = FARBE_ANZ_V
        H_KML.Appearance.BackColor = FARBE_ANZ_H
        H_NML.Appearance.ForeColor = FARBE_ANZ_V
        H_NML.Appearance.BackColor = FARBE_ANZ_H
        H_SOZ.Appearance.ForeColor = FARBE_ANZ_V
        H_SOZ.Appearance.BackColor = FARBE_ANZ_H
        H_LON.Appearance.ForeColor = FARBE_ANZ_V
        H_LON.Appearance.BackColor = FARBE_ANZ_H

        H_AGK_L.Appearance.ForeColor = FARBE_ANZ_V
        H_AGK_L.Appearance.BackColor = FARBE_ANZ_H
        H_AGK_S.Appearance.ForeColor = FARBE_ANZ_V
        H_AGK_S.Appearance.BackColor = FARBE_ANZ_H
        H_AGK_G.Appearance.ForeColor = FARBE_ANZ_V
        H_AGK_G.Appearance.BackColor = FARBE_ANZ_H
        H_AGK_O.Appearance.ForeColor = FARBE_ANZ_V
        H_AGK_O.Appearance.BackColor = FARBE_ANZ_H
        H_AGK_N.Appearance.ForeColor = FARBE_ANZ_V
        H_AGK_N.Appearance.BackColor = FARBE_ANZ_H

        '###########################################

        Dim pr As New System.Drawing.Printing.PrintDocument
        Dim strStdDrucker As String = ""

        ' Every installed printer is listed. strStdDrucker takes the first name and is then
        ' replaced when the system default printer comes up in the loop.
        For Each drPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(drPrinter)
            If strStdDrucker = "" OrElse drPrinter = pr.PrinterSettings.PrinterName Then strStdDrucker = drPrinter
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' The default printer, else the first installed one, is only a fallback for when nothing
        ' set DD_DRU above. With no printers installed, the text stays empty.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = strStdDrucker
        End If

        'Load des DDKABPOS
        Dim DDKABPOS As New Odbc.OdbcCommand
        ' Filtering on FIRMA = -1 fills dtKABPOS with the table's column layout. A fresh DataTable
        ' is created each time, so rows from an earlier load do not carry over.
        DDKABPOS.Parameters.Clear()

        Try
            DDKABPOS.Connection = cnnPGMKAIBS
            DDKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            DDKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = DDKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim st As StackTrace
            st = New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' Loaded the same way as KABPOS, on the KA connection, with the same early exit on error.
        Dim DDKABKOA As New Odbc.OdbcCommand
        DDKABKOA.Parameters.Clear()

        Try
            DDKABKOA.Connection = cnnPGMKAIBS
            DDKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            DDKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = DDKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As StackTrace
            st = New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        '####################################################

        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked = True Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If

        End If

        ' The designer button F5 is enabled for administrators or users allowed to use the
        ' designer. A right click on F8 enables it anyway.
        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner = True Then
            F5.Enabled = True
        Else
            F5.Enabled = False
        End If

        StartMerker = False
        F8.Focus()

        LB_Soll.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Underline)
        LB_Ist.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Underline)

    End Sub

    ''' <summary>
    ''' Chooses bold fonts when SCHRIST is "Bold" or the tsm_SCHRIST menu item is checked, and
    ''' regular fonts when SCHRIST is "Regular". With any other value and the menu item unchecked,
    ''' the fonts stay unchanged. The loop only reaches the form's direct child controls, so the H_
    ''' fields are also set one by one.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            '*** Schriftart in allen Feldern FETT
            For Each ctlX As Control In Controls
                ctlX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_KML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_NML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_SOZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_LON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_L.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_S.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_G.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_O.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_N.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            '*** Schriftart in allen Feldern FETT
            For Each ctlX As Control In Controls
                ctlX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_KML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_NML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_SOZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_LON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_L.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_S.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_G.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_O.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_AGK_N.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then
            '*** Schriftart in allen Feldern NORMAL
            For Each ctlX As Control In Controls
                ctlX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_KML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_NML.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_SOZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_LON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_AGK_L.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_AGK_S.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_AGK_G.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_AGK_O.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_AGK_N.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

    End Sub

    ''' <summary>
    ''' L_SETZE_VG is called before the form is disposed and the two connections are closed.
    ''' </summary>
    Private Sub L_ENDE()

        Call L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

#Region "Form Controls"
    Private Sub KAL374_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_KML.Focus()
    End Sub

    Private Sub KAL374_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Only applies when the form is shown modally. A minimized modal form gets a message
        ' through ASK and is then put back to its normal size.
        If Me.Modal = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then
            ' The ASKText keys T0 to T5 hold the message lines and B0 to B5 the button captions,
            ' so only the first line and one OK button are filled here.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub KAL374_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslateControl(Me)
    End Sub

    Private Sub KAL374_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub

#Region "Steuern mit Tastatur und Maus"
    ''' <summary>
    ''' F5, F8, F7 and Escape are redirected to the matching buttons: focus moves to the button and
    ''' its click runs, so the key is treated as handled. Control and End fall through to the base
    ''' handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when the message's LParam equals this exact value; every other
    ''' Enter goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region

#Region "Druck"
    Private Sub F5_MouseDown(sender As Object, e As MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub

    ''' <summary>
    ''' Flashes the button, then marks the print as a designer run before printing. A MouseDown also
    ''' triggers this handler through PerformClick.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        Dim f5Color As Color = F5.BackColor
        F5.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F5.BackColor = f5Color
        Me.Refresh()

        LLDesignerAufrufen = True
        Try
            ' DD_DV holds entries whose part before "-->" is the template name. The name is used
            ' to locate the .LST file in DRUCKVORLAGEN.
            Dim DruckGruppen As String() = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
            Dim SP As New GL.LLKommentar
            Dim DKEY As String = ""
            ' The current time is turned into text, and characters 0 to 9 and 11 to 15 are taken
            ' as the date and the hours and minutes. This assumes a format with a ten-character
            ' date followed by one separator.
            Dim actDat As String = Date.Now
            SP.SchreibeKommentar(DRUCKVORLAGEN & "\" & DruckGruppen(0) & ".LST", GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & actDat.Substring(0, 10) & " · " & actDat.Substring(11, 5) & "]", DKEY)
        Catch ex As Exception

        End Try

        L_DRUCKEN()

        ' After printing, DruckenAktiv is cleared and the progress display is switched off, so the
        ' next F7 closes the form.
        DruckenAktiv = False

        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' While DruckenAktiv is True, this only clears the flag and leaves the form open; otherwise
    ''' the form is ended through L_ENDE.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If DruckenAktiv = True Then
            DruckenAktiv = False
        Else
            Call L_ENDE()
        End If

    End Sub

    ''' <summary>
    ''' Order matters here: the designer flag is cleared first, the settings are stored through
    ''' L_SETZE_VG, and L_DRUCKEN runs before the form closes. Unlike L_ENDE, this does not close
    ''' the connections itself.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        LLDesignerAufrufen = False

        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H

        Call L_SETZE_VG()

        L_DRUCKEN()

        Me.Close()

    End Sub

    ''' <summary>
    ''' A right click forces F5 on and starts the designer print, even for users whose F5 was
    ''' disabled in L_START. A left click starts the normal print through F8.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                F8.PerformClick()
        End Select

    End Sub
#End Region


#End Region

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Call L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    ''' <summary>
    ''' These output checkboxes act as one choice. If the click leaves the box unchecked, it is
    ''' checked again, so clicking a chosen box cannot clear it. Otherwise every other output box is
    ''' cleared.
    ''' </summary>
    Private Sub CB_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PDF.Click

        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False

            ' The CB_BA state is only changed when BAUAKTE has a value. In this branch PDF is
            ' checked, so CB_BA ends up enabled.
            If BAUAKTE = "" Then
                Exit Sub
            Else
                If CB_PDF.Checked = True Then
                    CB_BA.Enabled = True
                Else
                    CB_BA.Enabled = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Preview output clears the other output boxes and, when BAUAKTE has a value, locks CB_BA.
    ''' </summary>
    Private Sub CB_VOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_VOR.Click

        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False

            If BAUAKTE = "" Then
                Exit Sub
            Else
                CB_BA.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing this output clears the other output boxes and always locks CB_BA, whatever the
    ''' value of BAUAKTE. CB_DRW and CB_EXL below follow the same pattern.
    ''' </summary>
    Private Sub CB_DRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRD.Click

        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If

    End Sub

    Private Sub CB_DRW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRW.Click

        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If

    End Sub

    Private Sub CB_EXL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EXL.Click

        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If

    End Sub
End Class
