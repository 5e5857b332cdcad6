' A Windows Forms dialog for re-archiving a project under a chosen company number, with the
' archive folder picked by the user and the window layout remembered for each user. Load runs
' L_START, which checks access, opens the two ODBC connections, restores settings and loads an
' empty KABPRO table whose command builder supplies the write commands. When the form closes,
' L_SETZE_VG writes the layout, splitter position, archive folder and checkbox states back into
' the KAVOR row for this form and user. F2 picks the folder and F7 or Escape closes the form. The
' connections stay open for the form's whole lifetime, and every database routine here depends on
' them.
Imports iBSGL
Imports GL
Imports GL.iBSTranslate
Imports GL.ModDB
Imports iBS
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports System.ComponentModel
Imports GL.iBSModule
Imports iBS.ModStr
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABRA710
    Inherits iBSForm

    ''' <summary>
    ''' Title text, assigned to Me.Text in L_START once the connections are open.
    ''' </summary>
    Private Me_Text As String = "710 Projektrearchivierung [01.05.2020]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Opened in L_START and closed in FormClosed; the shown queries run only on cnnPGMKAIBS (KAVOR
    ''' and KABPRO).
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private daGLSL_UST As New Odbc.OdbcDataAdapter
    Private dtGLSL_UST As New System.Data.DataTable
    Private daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New System.Data.DataTable
    Private daKASFIT As New Odbc.OdbcDataAdapter
    Private dtKASFIT As New System.Data.DataTable
    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New System.Data.DataTable
    ''' <summary>
    ''' Rebuilt in L_START after daKABPRO has its SelectCommand, because a command builder derives
    ''' its commands from that select.
    ''' </summary>
    Private cbKABPRO As New Odbc.OdbcCommandBuilder
    Private daKABPOS As New Odbc.OdbcDataAdapter
    Private dtKABPOS As New System.Data.DataTable
    Private cbKABPOS As New Odbc.OdbcCommandBuilder
    Private daOKABPOS As New Odbc.OdbcDataAdapter
    Private dtOKABPOS As New System.Data.DataTable
    Private cbOKABPOS As New Odbc.OdbcCommandBuilder
    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' Stays True until the first Paint, so tsm_NORM clicks during startup are ignored; L_START
    ''' sets it to True again.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private nicht_da_pr As Boolean = True
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private loe_projekt As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private hits_ba As Integer = 0
    Private ADNR As Integer = 0
    ''' <summary>
    ''' Archive folder chosen through F2 and saved as "ARCHIV" in the user settings; empty makes the
    ''' folder dialog start at the Desktop.
    ''' </summary>
    Private ARCHIV As String = ""
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private ae_merker As Boolean = False

    ''' <summary>
    ''' Saves the form state into the DRVOR field of the KAVOR row for this form name and user. If
    ''' no such row exists, Rows(0) throws and the catch shows the error message, so no new row is
    ''' ever inserted here.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdWork As New Odbc.OdbcCommand
        cmdWork.Parameters.Clear()

        Try
            '* Benutzervorgaben
            cmdWork.Connection = cnnPGMKAIBS
            ' ODBC uses positional "?" markers, so the parameters must be added in this order:
            ' PROGRAMM, then BENUTZER.
            cmdWork.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdWork.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdWork.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdWork.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdWork
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder generates insert, update and delete commands from the select just run;
            ' only the update command is used below.
            Dim cbWork As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbWork.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbWork.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbWork.GetDeleteCommand(True)
            Dim drWork As DataRow
            Dim ZWI_STR As String = ""
            ' DRVOR holds every saved setting as one keyed string; each PutItemID call stores one
            ' key in ZWI_STR, which is written back at the end.
            ZWI_STR = dtKAVOR.Rows(0).Item("DRVOR")
            drWork = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(ZWI_STR, "MERKER_MAX", "T")
            Else
                PutItemID(ZWI_STR, "MERKER_MAX", "F")
            End If
            PutItemID(ZWI_STR, "X_POS", Me.Location.X)
            PutItemID(ZWI_STR, "Y_POS", Me.Location.Y)
            PutItemID(ZWI_STR, "ME_X", Me.Width)
            PutItemID(ZWI_STR, "ME_Y", Me.Height)
            PutItemID(ZWI_STR, "ARCHIV", ARCHIV)

            ' The splitter position is stored as an integer pixel distance; tsm_NORM resets it to
            ' 775.
            Dim V_INT As Integer = 0
            V_INT = SPLITTER_VER.SplitterDistance
            PutItemID(ZWI_STR, "SPLITTER_VER", V_INT)
            ' Every checkbox and menu flag is saved as "T" or "F".
            If tsm_SCHRIST.Checked = True Then
                PutItemID(ZWI_STR, "tsm_SCHRIST", "T")
            Else
                PutItemID(ZWI_STR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked = True Then
                PutItemID(ZWI_STR, "tsm_TT", "T")
            Else
                PutItemID(ZWI_STR, "tsm_TT", "F")
            End If
            If CB_POS.Checked = True Then
                PutItemID(ZWI_STR, "MIT_POS", "T")
            Else
                PutItemID(ZWI_STR, "MIT_POS", "F")
            End If
            If CB_KAL.Checked = True Then
                PutItemID(ZWI_STR, "MIT_TL", "T")
            Else
                PutItemID(ZWI_STR, "MIT_TL", "F")
            End If
            If CB_MAS.Checked = True Then
                PutItemID(ZWI_STR, "MIT_MAS", "T")
            Else
                PutItemID(ZWI_STR, "MIT_MAS", "F")
            End If
            If CB_AUS.Checked = True Then
                PutItemID(ZWI_STR, "MIT_AUS", "T")
            Else
                PutItemID(ZWI_STR, "MIT_AUS", "F")
            End If
            If CB_ADR.Checked = True Then
                PutItemID(ZWI_STR, "MIT_ADR", "T")
            Else
                PutItemID(ZWI_STR, "MIT_ADR", "F")
            End If
            ' PROGRAMM and BENUTZER are set again to the same values the row was selected by.
            drWork("DRVOR") = ZWI_STR
            drWork("PROGRAMM") = Me.Name
            drWork("BENUTZER") = AppVar.BENUTZER

            ' Sends the changed row to the database through the generated UpdateCommand.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' The message is built as keyed entries in which only T0 and B0 have content;
            ' DollarStatus is set to 0 before ASK shows it.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            If Not cmdWork Is Nothing Then
                cmdWork.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the access check comes first, then fonts and palette, then the connections;
    ''' the routines that read data run only after both connections are open.
    ''' </summary>
    Private Sub L_START()

        ' If this form's number appears among the forbidden variants, the user sees a message and
        ' the form closes. FormClosed checks the same condition and then skips saving settings.
        If VerboteneVarianten.IndexOf("710") >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            Me.Close()
            Exit Sub
        End If
        START_INI()

        L_SCHRIST()
        PALAB(Me)

        ' CB_FIBUCH and PASSWORT stay visible only for user "zq" and are hidden for everyone else.
        If AppVar.BENUTZER = "zq" Then
        Else
            CB_FIBUCH.Visible = False
            PASSWORT.Visible = False
        End If

        ' Makes the first Paint show GB_EIN and move focus to ARANZ.
        StartMerker = True
        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed open is recorded as DollarStatus = -999, reported, and the form is closed.
            DollarStatus = -999
            Dim st As New StackTrace(True)
            Dim fehler As New Fehlermeldung(st, ex, False, "")
            Me.Close()
            Exit Sub
        End Try
        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        'Anzahl Pixel auf dem Bildschirm erkennen
        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' On screens less than 866 pixels high the form is shortened to fit, e.g. 768 gives a
        ' height of 718, and Panel1 is anchored so it stays at the top.
        If SCREEN_VER < 866 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50

        End If

        ' Called in this order after the connections are open; L_SETZE_VG later saves the state
        ' these routines work with.
        L_HOLE_AR()
        L_HOLE_VG()
        L_LESE_AR()



        Dim cmdWork As New Odbc.OdbcCommand
        cmdWork.Parameters.Clear()
        Try
            cmdWork.Connection = cnnPGMKAIBS
            ' The filter FIRMA = -1 loads KABPRO's column schema into a new table; any rows that
            ' matched would be loaded too.
            cmdWork.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmdWork.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdWork
            dtKABPRO = New System.Data.DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' GetXxxCommand(True) names the parameters after the columns; this needs
            ' daKABPRO.SelectCommand already set.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch EX As Exception
            Dim st As New StackTrace(True)
            Dim fehler As New Fehlermeldung(st, EX, False, "")
            Exit Sub
        Finally
        End Try


        'R/04 Ganze Seite holen
        GB_EIN.Visible = True
        GB_EIN.Show()

        'R/04 Tooltips einschalten
        UTOOLTIP.Enabled = TOOLTIP_EIN

        'R/04 Delay setzen
        UTOOLTIP.InitialDelay = TT_DELAY
        ' A global TOOLTIP_EIN of False overrides the user's menu choice and unchecks it;
        ' otherwise tooltips stay on only while tsm_TT is checked.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' The first matching case wins: a global "Bold" setting, then the checked menu item, then
    ''' "Regular"; otherwise fonts are left as they are. Only direct children of the form get a font
    ''' set; nested controls inherit it through WinForms ambient font unless they set their own.
    ''' </summary>
    Private Sub L_SCHRIST()
        '* Schriftbild
        If SCHRIST = "Bold" Then
            For Each co As Control In Me.Controls
                co.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each co As Control In Me.Controls
                co.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then
            For Each co As Control In Me.Controls
                co.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps F2 to the folder choice, F7 or Escape to closing, and F8 to the F8 button; focusing
    ''' each button before PerformClick makes any pending field leave its focus first. Ctrl+F, End
    ''' and all other keys go to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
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


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only an Enter message whose LParam equals this exact value is turned into a Tab; every
        ' other Enter is handled normally.
        If (keyData = Keys.Enter AndAlso (msg.LParam.ToInt32() = 20080415)) Then
            SendKeys.Send("{TAB}") 'bzw über SendKeys das-gewünschte-Zeichen-senden
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean

        InitPGM = True
    End Function

    ''' <summary>
    ''' An empty field, including DBNull, whose ToString is "", clears the combo; otherwise the
    ''' value is converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)
        '* UltraCombo
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty and zero both display as 0, so the editor never shows an empty Double value.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        '* UltraNumericEditor Double
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Zero is treated like empty: a stored 0 and DBNull both clear the editor to Nothing, while
    ''' e.g. 42 shows as 42.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        '* UltraNumericEditor Variante Nullable Integer
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same as DB2UNEInteger but with CLng, for values beyond the Integer range.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        '* UltraNumericEditor Variante Nullable Long
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A selected value is stored as Integer. With no selection, ue_DBNull picks between DBNull and
    ''' the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        '* ultracombo
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Zero counts as empty, e.g. an editor showing 0 with ue_DBNull False and ue_Wert 5 writes 5,
    ''' not 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        '* UltraNumericEditor Double
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl before CInt stores the value; empty and zero take the DBNull or
    ''' ue_Wert branch.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        '* UltraNumericEditor Variante Nullable Integer
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The Long variant tests and stores with CLng; empty and zero take the DBNull or ue_Wert
    ''' branch.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        '* UltraNumericEditor Variante Nullable Long
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub KABRA710_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Translation of control texts runs after L_START has set up the form.
        L_START()
        iBSTranslateControl(Me)
    End Sub

    Private Sub KABRA710_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A form closed by the access check skips saving and closing the connections, but still
        ' reports its end to the menu below.
        If VerboteneVarianten.IndexOf("710") >= 0 Then
        Else
            ' The F7 button flashes its colour for 100 ms as visual feedback.
            F7.BackColor = BAR_Global.F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' Settings are saved only while the KAIBS connection is open, since L_SETZE_VG queries
            ' through it.
            If cnnPGMKAIBS.State = ConnectionState.Open Then
                L_SETZE_VG()
            End If
            Me.Dispose()

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' Only non-modal forms report their end to the main menu via PGMEnde.
        If Me.Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                With AppVar.MENU
                    .PGMEnde(Me.Name)
                End With
            End If
        End If
    End Sub

    Private Sub KABRA710_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABRA710_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABRA710_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Runs once: StartMerker turns False after the first paint, so later repaints leave the
        ' focus alone.
        If StartMerker = True Then
            GB_EIN.Show()
            StartMerker = False
            ARANZ.Focus()
        End If
    End Sub

    Private Sub F2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.Click
        ' Without a stored folder the dialog starts at the Desktop root; otherwise it preselects
        ' the last folder.
        If ARCHIV = "" Then
            FBD.RootFolder = System.Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = ARCHIV
        End If
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ARCHIV = FBD.SelectedPath
        Else
            ' On cancel ARCHIV keeps its old value and L_LESE_AR is not called.
            Exit Sub
        End If
        L_LESE_AR()
    End Sub

    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        ' DollarStatus -1 marks a close through F7 before the form closes and FormClosed runs.
        DollarStatus = -1
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        'R/14 Menuzustände bei Click und Schrift zurücksetzen

        If StartMerker = True Then Exit Sub
        ' Resets to a fixed 1290 x 880 window at 0,0 with the splitter at 775, and saves this
        ' right away so it applies on the next start.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1290
        Me.Height = 880
        SPLITTER_VER.SplitterDistance = 775
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(0, 0, Width, Height)
        L_SETZE_VG()

    End Sub

    Private Sub KABRA710_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        ' Moving the window clears the status line.
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights the field with the active-field colours and explains its meaning in the status
    ''' line.
    ''' </summary>
    Private Sub FIRMA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FIRMA.Enter
        FIRMA.Appearance.ForeColor = FARBE_AKT_V
        FIRMA.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Firmennummer, unter der dieses Projekt rearchiviert werden soll")
        Me.Refresh()

    End Sub

    Private Sub FIRMA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FIRMA.KeyDown

        ' Down and Enter both move focus to PROJEKT; Up keeps focus on FIRMA; F16 closes the form
        ' through F7; the other listed keys do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                FIRMA.Focus()
            Case Keys.Down
                PROJEKT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                PROJEKT.Focus()
                'R/968 Neu
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select


    End Sub

End Class
