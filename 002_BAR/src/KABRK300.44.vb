' Runs the shutdown, font switching, function-key routing and level switching of an invoicing
' form, all driven by the shared level counter ebene and the flag KZ. ProcessDialogKey turns F2 to
' F12 and Escape into clicks on the matching buttons. F7 steps back from a higher level to level
' 1, or asks before closing the form. F8 saves, and what it saves depends on ebene. Closing raises
' FormClosed, which runs L_ENDE to load the user's KAUSERZ row, delete the user's temporary files,
' dispose the form and close both ODBC connections.
Imports System.IO
Imports System.Data.Odbc

Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL.UFModule

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Cleans up when the form closes. Every failure in the query or in the file deletion is caught
    ''' and dropped, so the form and both connections are still released at the end.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Dim DB_CMDO As OdbcCommand = New OdbcCommand
        Try
            DB_CMDO.Connection = cnnPGMKAIBS
            DB_CMDO.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            ' ODBC binds "?" placeholders by position, not by name, so the parameter name given
            ' here does not affect the query.
            DB_CMDO.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            DB_CMDO.CommandType = CommandType.Text
            daKAUSERZ.SelectCommand = DB_CMDO
            ' The table is cleared before Fill, so if the query fails it stays empty, as it does
            ' when the user has no KAUSERZ row.
            dtKAUSERZ.Clear()
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
        Finally
            ' DB_CMDO is disposed even when the query throws. The Catch above is empty, so the
            ' error does not reach the caller.
            If Not DB_CMDO Is Nothing Then
                DB_CMDO.Dispose()
            End If
        End Try
        Try
            Dim tmp_64 As String = ""
            ' Only the first KAUSERZ row is read, and only when one exists. With no rows, tmp_64
            ' stays empty.
            If dtKAUSERZ.Rows.Count > 0 Then tmp_64 = GL.GLModule.iBSStr(dtKAUSERZ.Rows(0).Item("DATEN")).Trim
            Dim i_name As String = ""

            ' When TMPDIR does not exist, no file or folder is touched, but the status line is
            ' still cleared below.
            If My.Computer.FileSystem.DirectoryExists(BAR_Global.TMPDIR) Then
                ' Only the top level of TMPDIR is searched. The pattern matches any file whose
                ' name contains the user name: for user "dev1", "abc_dev1_x.pdf" matches and
                ' "abc.pdf" does not.
                For Each i_name In My.Computer.FileSystem.GetFiles(BAR_Global.TMPDIR, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*" + AppVar.BENUTZER + "*.*")
                    ' The status line shows each file name, and the Refresh lets it paint before
                    ' the delete starts.
                    iBS_SetStatusText("Löschen der temporären Dateien [" & i_name & "]")
                    Me.Refresh()
                    ' A file that cannot be deleted is skipped, and the loop goes on with the next
                    ' one.
                    Try
                        File.Delete(i_name)
                    Catch ex As Exception
                    End Try
                Next
                Try
                    ' The path is a plain string join with no separator added, so TMPDIR must end
                    ' with one: "C:\tmp\" + "dev1" gives "C:\tmp\dev1". The True argument removes
                    ' the folder together with everything in it.
                    If Directory.Exists(BAR_Global.TMPDIR + AppVar.BENUTZER) Then
                        Directory.Delete(BAR_Global.TMPDIR + AppVar.BENUTZER, True)
                    End If
                Catch ex As Exception
                End Try
            End If
            iBS_SetStatusText("")
            Me.Refresh()
        Catch ex As Exception
        End Try
        ' The form is disposed first and the connections closed after. Both connections are also
        ' closed again in FormClosed.
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the font choice to the direct children in Me.Controls only, not to controls nested
    ''' inside them. Each control gets its own new Font object.
    ''' </summary>
    Private Sub L_SCHRIST()

        ' For "Bold", every control gets 8 pt bold, and H_RNR is then raised to 9 pt bold.
        If SCHRIST = "Bold" Then

            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

            H_RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next

            H_RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        End If
    End Sub

    Private Sub KABRK300_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated


    End Sub

    Private Sub KABRK300_Layout(sender As System.Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABRK300_Paint(sender As System.Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub KABRK300_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        L_START()

        ' Translation runs after L_START, so it works on the controls as L_START left them.
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Sub New()

        'Diese Anforderung ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Dim Me_Text As String = "380 Allgemeinfaktura (01.07.2024)"
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    Public cnnPGMDBIBS As New OdbcConnection
    Public cnnPGMKAIBS As New OdbcConnection
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daADPROTO As New OdbcDataAdapter
    Dim dtADPROTO As New DataTable
    ''' <summary>
    ''' Builders created without an adapter generate no INSERT, UPDATE or DELETE commands until an
    ''' adapter is assigned to them.
    ''' </summary>
    Dim cbADPROTO As New OdbcCommandBuilder
    Dim daGLADPOST As New OdbcDataAdapter
    Dim dtGLADPOST As New DataTable
    Dim daGLME As New OdbcDataAdapter
    Dim dtGLME As New DataTable
    Dim daGLZB As New OdbcDataAdapter
    Dim dtGLZB As New DataTable
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim daGLSL_US1 As New OdbcDataAdapter
    Dim dtGLSL_US1 As New DataTable
    Dim daGLRTFTEXT As New OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    Dim daFIPERS As New OdbcDataAdapter
    Dim dtFIPERS As New DataTable
    Dim dtFIPERS_RETT As New DataTable
    Dim fipers_anz As Integer = 0
    Dim cbFIPERS As New OdbcCommandBuilder
    Dim daFIPERS1 As New OdbcDataAdapter
    Dim dtFIPERS1 As New DataTable
    ''' <summary>
    ''' Bound to daFIPERS1 at construction, so this builder derives update commands from that
    ''' adapter's SelectCommand once one is set.
    ''' </summary>
    Dim cbFIPERS1 As New OdbcCommandBuilder(daFIPERS1)
    Dim daFIPER1 As New OdbcDataAdapter
    Dim dtFIPER1 As New DataTable
    Dim daFISACH As New OdbcDataAdapter
    Dim dtFISACH As New DataTable
    Dim daFISAC1 As New OdbcDataAdapter
    Dim dtFISAC1 As New DataTable
    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable
    Dim daFISTAM1 As New OdbcDataAdapter
    Dim dtFISTAM1 As New DataTable
    Dim daFIBUCH As New OdbcDataAdapter
    Dim dtFIBUCH As New DataTable
    Dim daADFAUSER As New OdbcDataAdapter
    Dim dtADFAUSER As New DataTable
    Dim daGLFIRMA As New OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable
    Dim daBBKSTK As New OdbcDataAdapter
    Dim dtBBKSTK As New DataTable
    Dim daBBKST1 As New OdbcDataAdapter
    Dim dtBBKST1 As New DataTable
    Dim daFIGEW As New OdbcDataAdapter
    Dim dtFIGEW As New DataTable
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKAUSERZ As New OdbcDataAdapter
    Dim dtKAUSERZ As New DataTable
    Dim daKASBKR As New OdbcDataAdapter
    Dim dtKASBKR As New DataTable
    Dim cbKASBKR As New OdbcCommandBuilder
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim cbKASFIT As New OdbcCommandBuilder
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable
    Dim daKASMAT As New OdbcDataAdapter
    Dim dtKASMAT As New DataTable
    Dim daKASTEX As New OdbcDataAdapter
    Dim dtKASTEX As New DataTable
    Dim daKABRKO As New OdbcDataAdapter
    Dim dtKABRKO As New DataTable
    ''' <summary>
    ''' Bound to daKABRKO at construction, so this builder derives update commands from that
    ''' adapter's SelectCommand.
    ''' </summary>
    Dim cbKABRKO As New OdbcCommandBuilder(daKABRKO)
    Dim daKABRDA As New OdbcDataAdapter
    Dim dtKABRDA As New DataTable
    ''' <summary>
    ''' Bound to daKABRDA at construction, so this builder derives update commands from that
    ''' adapter's SelectCommand.
    ''' </summary>
    Dim cbKABRDA As New OdbcCommandBuilder(daKABRDA)
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPRA As New OdbcDataAdapter
    Dim dtKABPRA As New DataTable
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS_RETT As New DataTable
    Dim dtKABPOS As New DataTable
    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder
    Dim daGEART As New OdbcDataAdapter
    Dim dtGEART As New DataTable
    Dim dtRKO As New DataTable
    Dim dtPROT As New DataTable
    Dim drPROT As DataRow = dtPROT.NewRow
    Dim StartMerker As Boolean = True
    Dim anlage_auto As Boolean = True ' Anlage auf Menüebene 1 per L_ENTER
    Dim B_KD_MERKER As Boolean = False ' bei True keine Adr.Daten-Änderung in Bericht erwünscht
    Dim B_US_MERKER As Boolean = False
    Dim B_ZB_MERKER As Boolean = False
    Dim B_PR_MERKER As Boolean = False
    Dim B_KT_MERKER As Boolean = False
    Dim B_OZ_MERKER As Boolean = False
    Dim DRANZ_MERKER As Boolean = False
    Dim firmenwechsel As Boolean = False
    Dim P_SORT As String = ""
    Dim MAX_ANZ As Integer = 0
    Dim rd_anz As Integer = 0
    Dim LEPO As String = ""
    Dim nichts_machen As Boolean = False
    Dim BAUAKTE_PROJEKT As String = ""
    Dim PROREF(9) As String
    Dim me_x As Integer = 1280
    ''' <summary>
    ''' Current level of the form. The code here uses 1 (header), 3 (report data via tsm_BERICHT)
    ''' and 4 (handled by L_ZENDE in F8). F7 returns every higher level to 1.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim AKT_FELD As String = "" '' Feldname des Mausklicks -> für Setzefokus

    Dim text_zoom As Integer = 200
    Dim text_norm As Integer = 21
    Dim ART_N As String = ""
    Dim ART_N_Rett As String = ""
    Dim ART_A As String = ""
    Dim ART_A_Rett As String = ""
    Dim ART_T As String = ""
    Dim ART_T_Rett As String = ""
    Dim ART_S As String = ""
    Dim ART_S_Rett As String = ""
    Dim ART_G As String = ""
    Dim ART_G_Rett As String = ""
    Dim ART_O As String = ""
    Dim ART_O_Rett As String = ""
    Dim ART_W As String = ""
    Dim ART_W_Rett As String = ""
    Dim ART_K As String = ""
    Dim ART_K_Rett As String = ""
    Dim ART_B As String = ""
    Dim ART_B_Rett As String = ""
    Dim ART_L As String = ""
    Dim ART_L_Rett As String = ""
    Dim ART_X As String = ""
    Dim ART_X_Rett As String = ""
    Dim ANG_T As String = ""
    Dim BKR_STD As String = "0.0"
    Dim BKR_EXP As String = ""
    Dim rsumme As Decimal = 0
    Dim zsumme As Decimal = 0
    ''' <summary>
    ''' Gross factor for the default rate Mwst_Satz of 19: 1 + 19 / 100 = 1.19, so 100.00 net gives
    ''' 119.00 gross.
    ''' </summary>
    Dim ust_fak As Decimal = 1.19
    Dim rkanz_zh As Integer = 20
    Dim rdanz_zh As Integer = 20
    ' BBSIEB lists all projects in L_HOLE_PR; without it only those of BEARBEITER (the user).
    Dim BBSIEB As Boolean = False
    ''' <summary>
    ''' BENUTZER is read through the type AppVariable, not through the AppVar instance, at the
    ''' moment the form is constructed.
    ''' </summary>
    Dim BEARBEITER As String = AppVariable.BENUTZER
    Dim TM_UST As New ToolTip

    ''' <summary>
    ''' Reports a failed step by its name through Fehlermeldung; the caller goes on.
    ''' </summary>
    Private Sub SysError(ByVal ue_Schritt As String)
        ' A new StackTrace is captured inside SysError, so the reported trace starts here. The
        ' step name serves both as the exception message and as the separate text argument.
        Dim FM As New Fehlermeldung(New StackTrace, New Exception(ue_Schritt), ue_Schritt)
    End Sub

    ''' <summary>
    ''' GDoc style: the selection of the grid is framed in dark blue.
    ''' </summary>
    Private Sub SelectionOverlayBoderColorGrid(ByVal ue_Grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        ue_Grid.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
    End Sub
    Dim zbanz_zh As Integer = 20
    Dim maanz_zh As Integer = 20
    Dim mwanz_zh As Integer = 20
    Dim kzanz_zh As Integer = 20
    Dim fianz_zh As Integer = 20
    Dim fsanz_zh As Integer = 20
    Dim pranz_zh As Integer = 20
    Dim ozanz_zh As Integer = 20
    Dim ktanz_zh As Integer = 20
    Dim ksanz_zh As Integer = 20
    Dim gwanz_zh As Integer = 20
    Dim RNR_DoKlick As String = "" ' für Wechsel Berichte der RNR
    Dim kst_vorgabe As Integer = 0
    Dim sak_vorgabe As Integer = 0 ' skontofähiger Anteil = SAK = Schlüssel Ausgangsrechnungsschlüssel
    Dim mima_hob As Boolean = False ' OP-Liste Mindestmahnbetrags O/N
    Dim mima_hor As Integer = 0 ' OP-Liste Mindestmahnbetrags 0,-5.-10,-50
    Dim rkanz_mit_summe As Boolean = False
    Dim bkr_1 As String = "" ' Satz Betragskreis-Rundung für Bericht/Rechnung
    Dim KD_org As String = ""
    Dim ART_org As String = ""
    Dim te01_org As String = ""
    Dim te07_org As String = ""
    Dim te08_org As String = ""
    Dim zsum_org As Decimal = 0
    Dim anr_org As String = ""
    Dim LetztesKZ As String = ""
    Dim LetztesARNR As String = ""
    Dim SueinAnz As Integer = 0 ' Anz Berichte in Summenrechnung
    Dim KeineEvents As Boolean = False
    Dim Letzte_RNR As String = "" ' für Reparatur des BR-Verlustes bei Datum/Uhrzeit-Anzeige
    Dim KZOriginal As String = ""
    Dim EP_AUS_PNR As String = "" ' Einsprungpunkt für Anzeige der "ausgebuchten" Pos. Nr.Rettung im RKANZ
    Dim EP_AUS_PTX As String = "" ' Einsprungpunkt für Anzeige der "ausgebuchten" Pos. Text Rettung im RKANZ
    Dim ORGRNR As String = ""
    Dim PlaZ As Integer = 0
    Dim TEXT_01_ORG As String = ""
    Dim F8_Merker As Boolean = False
    Dim Mwst_Satz As Decimal = 19

    Dim AZ_Merker As Boolean = False
    Dim OP_Liste As Boolean = False

    ''' <summary>
    ''' Each mapped key first moves focus to its button and then clicks it, so the previously
    ''' focused control loses focus before the click handler runs. Returning True marks the key as
    ''' handled, so nothing else processes it.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' The bare Control key is passed on unchanged.
        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        If keyData = Keys.F2 Then
            Me.F2.Focus()
            Me.F2.PerformClick()
            Return True
        End If
        If keyData = Keys.F3 Then
            Me.F3.Focus()
            Me.F3.PerformClick()
            Return True
        End If
        If keyData = Keys.F4 Then
            Me.F4.Focus()
            Me.F4.PerformClick()
            Return True
        End If
        If keyData = Keys.F5 Then
            Me.F5.Focus()
            Me.F5.PerformClick()
            Return True
        End If
        If keyData = Keys.F6 Then
            Me.F6.Focus()
            Me.F6.PerformClick()
            Return True
        End If
        ' Escape is treated exactly like F7: one level back, or the question before closing.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
        End If
        If keyData = Keys.F8 Then
            Me.F8.Focus()
            Me.F8.PerformClick()
            Return True
        End If
        If keyData = Keys.F11 Then
            Me.F11.Focus()
            Me.F11.PerformClick()
            Return True
        End If
        If keyData = Keys.F12 Then
            Me.F12.Focus()
            Me.F12.PerformClick()
            Return True
        End If
        ' Enter and End fall through to the base class untouched. Shift+Tab is swallowed, so
        ' backward tabbing does nothing on this form.
        If keyData = Keys.Enter Then
        ElseIf keyData = Keys.End Then
        ElseIf keyData = (Keys.Tab Or Keys.Shift) Then
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Only an Enter that carries exactly this LParam value becomes a Tab. Every other key goes on
    ''' to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then ' TAB - Taste in RDANZ wird als ENTER gesendet, aber entspricht offensichtlich auch diesem Wert
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        ' Jumps to the first column of the RKANZ grid and then gives the grid focus. F6 does the
        ' same for the first row.
        RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstColumnInGrid, False, False)
        RKANZ.Focus()
    End Sub
    Private Sub F6_Click(sender As System.Object, e As System.EventArgs) Handles F6.Click
        RKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        RKANZ.Focus()
    End Sub
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        ' The button colour changes, Refresh paints it, and the 100 ms pause keeps it visible as
        ' click feedback. F8 repeats this pattern.
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        PIBOX.Hide()

        ' Above level 1 the form only steps back. The header for the number in H_RNR is shown
        ' again, and the form is not closed.
        If ebene > 1 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ_RK(H_RNR.Value)
            DollarStatus = 0
            F7.BackColor = F7_FARBE_H
            H_RNR.Focus()
        Else
            ' The two listed user names skip the confirmation and close straight away.
            If AppVar.BENUTZER = "dev1" Or AppVar.BENUTZER = "dev2" Then
            Else
                ' ASKText is filled with keyed entries before ASK shows it: T0 to T5 are text
                ' lines, B0 to B5 are buttons, and BI is the icon mark. DollarStatus is reset to 0
                ' first so that an old result is not read.
                ASKText = ""
                PutItemID(ASKText, "T0", "Allgemeinfaktura beenden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Ja")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ' Only DollarStatus 2 cancels. Any other result goes on to close the form.
                If DollarStatus = 2 Then
                    Exit Sub

                End If
            End If
            L_SETZE_VG()
            ' Close raises FormClosed, which runs L_ENDE; L_SETZE_VG therefore runs both here and
            ' again inside L_ENDE.
            Me.Close()
        End If
    End Sub
    Private Sub F8_Click(sender As Object, e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' At level 1, F8 saves nothing. It clears anlage_auto, shows the header for H_RNR again
        ' and moves focus to KD.
        If ebene = 1 Then
            anlage_auto = False
            L_ANZ_RK(H_RNR.Value)
            F8.BackColor = F8_FARBE_H
            KD.Focus()

        ElseIf ebene = 4 Then
            L_ZENDE()
            F8.BackColor = F8_FARBE_H
            H_RNR.Focus()
        Else
            ' Records flagged "B" or "S" cannot be saved. If ASK returns 1, the form goes back
            ' through F7 without saving; any other result falls through to the save below.
            If KZ.Value = "B" Or KZ.Value = "S" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Änderung kann nicht gespeichert werden! Das Kennzeichen ist entweder 'Gebucht' oder 'Storniert'.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Akzeptieren")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    F8.BackColor = F8_FARBE_H
                    F7.PerformClick()
                    Exit Sub
                End If
            End If
            F8.BackColor = F8Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)

            ' Level 3 saves the report data. Every other level that reaches this point saves the
            ' header, and when the tsm_F8F2 option is checked, report entry is opened next through
            ' F2.
            If ebene = 3 Then
                L_SPEICHERN_RD()
                F8.BackColor = F8_FARBE_H
                H_RNR.Focus()
            Else
                L_SPEICHERN_RK()
                F8.BackColor = F8_FARBE_H
                If tsm_F8F2.Checked Then
                    F2.PerformClick()
                End If
            End If
            F8.BackColor = F8_FARBE_H
            H_RNR.Focus()

        End If
    End Sub

    Private Sub KABRK300_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        ' When VerboteneVarianten contains "380", the sound, L_ENDE and the connection closing are
        ' all skipped. The menu notice below still runs.
        If VerboteneVarianten.IndexOf("380") >= 0 Then


        Else
            If tsm_TON.Checked Then KASOUT.SOUND(TonProgrammEnde, 1000)
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            L_ENDE()


            Try
                ' Disposing can throw while the form is closing; the error is ignored.
                If Not Me.Modal Then Me.Dispose()
            Catch

            End Try
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If

        ' Only a form that is not modal reports its end to the menu, and only when AppVar.MENU is
        ' set.
        If Not Me.Modal Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
    End Sub
    Private Sub F2_Click(sender As Object, e As System.EventArgs) Handles F2.Click
        tsm_BERICHT.PerformClick()
    End Sub

    ''' <summary>
    ''' Records flagged "B" or "S" only get the message, and the level stays unchanged.
    ''' </summary>
    Private Sub tsm_BERICHT_Click(sender As Object, e As System.EventArgs) Handles tsm_BERICHT.Click
        If KZ.Value = "B" Or KZ.Value = "S" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Gebuchte oder stornierte Berichtsdaten können nicht mehr erfasst oder geändert werden!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        ' The cost centre in KOST is kept in kst_vorgabe before switching to level 3.
        kst_vorgabe = KOST.Value
        ebene = 3
        L_SCHALTEN()
        RDANZ.Focus()
        ' RDANZ must have an active row once L_SCHALTEN has run, because the KZ_ cell of that row
        ' is activated and put straight into edit mode.
        RDANZ.ActiveRow.Cells("KZ_").Activated = True
        RDANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' The toolbar button and F11 both trigger the same tsm_KAL380 menu item, so the two stay in
    ''' step.
    ''' </summary>
    Private Sub tsb_380_Click(sender As System.Object, e As System.EventArgs) Handles tsb_380.Click
        tsm_KAL380.PerformClick()
    End Sub


    Private Sub F11_Click(sender As System.Object, e As System.EventArgs) Handles F11.Click
        tsm_KAL380.PerformClick()

    End Sub

End Class
