' A work-list form that keeps two ODBC connections and a set of adapter and table pairs, and shows
' the rows of dtKABPOS_ALL in the grid OZANZ. Context-menu handlers set the mode string p_sort and
' then call L_OZ_LIST to rebuild the list. Column menu items rebind the grid and reopen their
' menu, so several columns can be toggled in turn. Tool items open other forms as modal dialogs
' and then reload through L_HOLE_PS, L_HOLE_KA and L_OZ_LIST. F7 or Escape leads to L_ENDE, and
' FormClosed signs the user off, closes both connections and reports the end to the menu object.
Imports System.Data.Odbc, Infragistics.Win.UltraWinGrid
Imports System.Threading
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"
    Dim Me_Text As String = "213 Kurzkalkulation [03.03.2024]"
    ''' <summary>
    ''' Shared application context: FormClosed passes its BENUTZER to L_ABMELDEN and, for a
    ''' non-modal form, calls PGMEnde on its MENU when MENU is set.
    ''' </summary>
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    ''' <summary>
    ''' FormClosed closes both connections, but only when "213" does not occur in
    ''' VerboteneVarianten.
    ''' </summary>
    Public cnnPGMDBIBS As New Odbc.OdbcConnection
    Public cnnPGMKAIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Desktop origin used by tsm_NORM_Click, which resets both values to 0 before
    ''' SetDesktopBounds.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim HITS As Integer = 0
    ''' <summary>
    ''' Each data adapter is declared with the DataTable of the same suffix that it serves.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder derives insert, update and delete commands from a single-table select
    ''' once it is attached to an adapter; only the KABPRZ and KABPOS pairs have one.
    ''' </summary>
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    Dim daKABPOS_ALL As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Every column-visibility handler rebinds OZANZ to this table.
    ''' </summary>
    Private dtKABPOS_ALL As New DataTable
    Dim daKABPOS_1 As New Odbc.OdbcDataAdapter
    Private dtKABPOS_1 As New DataTable
    Dim daKABTL As New Odbc.OdbcDataAdapter
    Private dtKABTL As New DataTable
    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Private dtKABEKT As New DataTable
    ''' <summary>
    ''' Starts True, and tsm_NORM_Click returns at once while it stays True, so the layout reset has
    ''' no effect until the flag is cleared.
    ''' </summary>
    Private StartMerker As Boolean = True
    Public nichts_machen As Boolean = False
    ''' <summary>
    ''' The context-menu handlers set p_sort to "OHNE", "", "TEXTSUCHE" or "KALK" just before they
    ''' call L_OZ_LIST.
    ''' </summary>
    Public p_sort As String = "", BAUAKTE_PROJEKT As String = ""
    Private ozanz_zh As Integer = 25


#Region "Variable"
    ''' <summary>
    ''' The k1 to k9 groups are declared side by side, one field of each kind per number: codes and
    ''' labels start empty, the _zuf group starts at 1, the _ein group at 0 and the _akt group at
    ''' True.
    ''' </summary>
    Private k1_koa As String = "", k2_koa As String = "", k3_koa As String = "", k4_koa As String = "", k5_koa As String = "", k6_koa As String = "", k7_koa As String = "", k8_koa As String = "", k9_koa As String = ""
    Private k1_bez As String = "", k2_bez As String = "", k3_bez As String = "", k4_bez As String = "", k5_bez As String = "", k6_bez As String = "", k7_bez As String = "", k8_bez As String = "", k9_bez As String = ""
    Private k1_zuf As Decimal = 1, k2_zuf As Decimal = 1, k3_zuf As Decimal = 1, k4_zuf As Decimal = 1, k5_zuf As Decimal = 1, k6_zuf As Decimal = 1, k7_zuf As Decimal = 1, k8_zuf As Decimal = 1, k9_zuf As Decimal = 1
    Private k1_ein As Decimal = 0, k2_ein As Decimal = 0, k3_ein As Decimal = 0, k4_ein As Decimal = 0, k5_ein As Decimal = 0, k6_ein As Decimal = 0, k7_ein As Decimal = 0, k8_ein As Decimal = 0, k9_ein As Decimal = 0
    Private tl_anz As Integer = 0, tl_nr_ As Integer = 0
    Private tl_fak As Decimal = 0, ek_fak As Decimal = 0, gs_fak As Decimal = 0
    Private zbv_ka As String = ""
    Private k1_akt As Boolean = True, k2_akt As Boolean = True, k3_akt As Boolean = True, k4_akt As Boolean = True, k5_akt As Boolean = True, k6_akt As Boolean = True, k7_akt As Boolean = True, k8_akt As Boolean = True, k9_akt As Boolean = True
    Private ep_ein As Decimal = 0, gp_ein As Decimal = 0, ek_alt As Decimal = 0, ek_neu As Decimal = 0, ep_alt As Decimal = 0, ep_neu As Decimal = 0
    Private start_s5 As String = "", start_t5 As String = "", start_s4 As String = "", start_t4 As String = ""
    Private start_s3 As String = "", start_t3 As String = "", start_s2 As String = "", start_t2 As String = ""
    Private start_s1 As String = "", start_t1 As String = ""
    ''' <summary>
    ''' The six numbered totals and gpg all start at 0.
    ''' </summary>
    Private gp0 As Decimal = 0, gp1 As Decimal = 0, gp2 As Decimal = 0, gp3 As Decimal = 0, gp4 As Decimal = 0, gp5 As Decimal = 0, gpg As Decimal = 0
    Dim uranz As New DataTable
    Dim AktiveCelle As String = ""
#End Region

    Private dtPROTO As New DataTable
    ''' <summary>
    ''' NewRow builds a detached row from the columns dtPROTO has at field initialization; the row
    ''' belongs to no table until it is added to Rows.
    ''' </summary>
    Private drPROTO As DataRow = dtPROTO.NewRow
    Private dzPROTO As Integer = 0

#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region "Hotkey-Nachbearbeitung"
    ''' <summary>
    ''' The Control and Enter branches are empty, so those keys fall through to the base handler. F7
    ''' or Escape focuses F7 and fires its Click, and returning True consumes the key so the base
    ''' class does not process it as well.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Control Then
        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then
            F7.Focus() : F7.PerformClick() : Return True
        ElseIf keyData = System.Windows.Forms.Keys.Enter Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter is swapped for Tab only when the message's LParam equals this fixed value, and the
        ' key is consumed. Every other Enter goes to the base handler unchanged.
        If keyData = Keys.Enter AndAlso CInt(msg.LParam) = 20080415 Then SendKeys.Send("{TAB}") : Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Hotkey 1 - 9 Menüsteuerung"
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        ' The colour change is painted at once by Refresh and held for 100 ms so the press is
        ' visible. The normal colour comes back only after L_ENDE returns.
        F7.BackColor = F7Farbe : Me.Refresh() : Thread.Sleep(100)
        L_ENDE()
        F7.BackColor = F7_FARBE_H
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        ' Calls L_ENDE directly, without the button flash that F7_Click adds.
        L_ENDE()


    End Sub
#End Region

#Region "Steuerbutton"

#End Region

#Region "Kontextmenü"
    ''' <summary>
    ''' Each context-menu handler only sets the mode string and reloads. The list content comes from
    ''' L_OZ_LIST.
    ''' </summary>
    Private Sub tsn_OHNE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_OHNE.Click
        p_sort = "OHNE"

        L_OZ_LIST()

    End Sub
    Private Sub tsn_ALLE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_ALLE.Click

        p_sort = ""

        L_OZ_LIST()

    End Sub
    ''' <summary>
    ''' The search runs whenever the text box loses focus with text in it, not on Enter. If the box
    ''' is empty, a warning is shown instead and p_sort stays unchanged.
    ''' </summary>
    Private Sub tsn_Textsuche_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_TEXT.LostFocus
        If tsn_TEXT.Text = "" Then
            ' ASKText is cleared, then filled key by key through PutItemID: texts under T0 to T5,
            ' buttons under B0 to B5 and the BI entry. Only T0 and B0 get text here.
            ASKText = "" : PutItemID(ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' DollarStatus is reset to 0 before ASK shows the message built in ASKText.
            DollarStatus = 0 : ASK()
        Else
            p_sort = "TEXTSUCHE"
            L_OZ_LIST()
        End If
    End Sub
    Private Sub tsn_MIT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_MIT.Click

        p_sort = "KALK"

        L_OZ_LIST()

    End Sub
#End Region

#Region "Formular schließen"
    Private Sub KABKK213_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'soll im Menü die Offenstelung für das zugehörige Programm aktuallisieren
        If VerboteneVarianten.IndexOf("213") < 0 Then
            ' Sign-off order: optional sound, the F7 flash, L_SETZE_VG, then L_ABMELDEN, which
            ' still has both connections open, and only then the two Close calls.
            If tsm_TON.Checked Then SOUND(TonProgrammEnde, 1000)
            F7.BackColor = F7Farbe : Me.Refresh() : Thread.Sleep(100) : F7.BackColor = F7_FARBE_H
            L_SETZE_VG()
            L_ABMELDEN(AppVar.BENUTZER)
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' Dispose and the menu notification share one Try. An exception from Dispose skips
        ' PGMEnde, and any exception here is discarded.
        Try
            MyBase.Dispose()

            ' Only a non-modal instance reports its end to the menu, by form name.
            If Not Me.Modal Then
                If Not AppVar.MENU Is Nothing Then
                    With AppVar.MENU
                        .PGMEnde(Me.Name)
                    End With
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Toolbar"
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        ' Passes the whole form to HardCopy.
        HardCopy(Me)
    End Sub
#End Region

#Region "Optionen"

#Region "Spaltensichtbarkeit"
    ''' <summary>
    ''' Setting DataSource to Nothing and back to dtKABPOS_ALL makes the grid rebind and rebuild its
    ''' layout, so the changed column check takes effect. Hiding the grid avoids visible redraws in
    ''' between. Rows(0) is used only when the table has at least one row.
    ''' </summary>
    Private Sub tsm_SP1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP1.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA02")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        ' Reopens the column menu that the click has just closed, so the next column can be
        ' toggled right away.
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same rebind sequence as tsm_SP1_Click. This handler and those for SP3 to SP9 place the
    ''' cursor in column KA01 rather than KA02.
    ''' </summary>
    Private Sub tsm_SP2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP2.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                ' EnterEditMode opens the first row's cell for typing straight away.
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Identical to tsm_SP2_Click apart from the menu item it handles.
    ''' </summary>
    Private Sub tsm_SP3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP3.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    Private Sub tsm_SP4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP4.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Identical to tsm_SP2_Click apart from the menu item it handles.
    ''' </summary>
    Private Sub tsm_SP5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP5.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    Private Sub tsm_SP6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP6.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Identical to tsm_SP2_Click apart from the menu item it handles.
    ''' </summary>
    Private Sub tsm_SP7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP7.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    Private Sub tsm_SP8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP8.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    Private Sub tsm_SP9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SP9.Click
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Clears the check on all nine column items in one step, then rebinds, focuses and reopens the
    ''' menu as the single-item handlers do.
    ''' </summary>
    Private Sub tsm_ALLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ALLE.Click
        ' The grid is hidden before the nine checks change, so it is not redrawn once per item.
        OZANZ.Hide()
        tsm_SP1.Checked = False : tsm_SP2.Checked = False : tsm_SP3.Checked = False : tsm_SP4.Checked = False : tsm_SP5.Checked = False
        tsm_SP6.Checked = False : tsm_SP7.Checked = False : tsm_SP8.Checked = False : tsm_SP9.Checked = False

        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' The counterpart of tsm_ALLE_Click: sets the check on all nine column items, then rebinds.
    ''' </summary>
    Private Sub tsm_DEAKT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DEAKT.Click
        OZANZ.Hide()
        tsm_SP1.Checked = True : tsm_SP2.Checked = True : tsm_SP3.Checked = True : tsm_SP4.Checked = True : tsm_SP5.Checked = True
        tsm_SP6.Checked = True : tsm_SP7.Checked = True : tsm_SP8.Checked = True : tsm_SP9.Checked = True

        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtKABPOS_ALL
        OZANZ.Show()
        With OZANZ
            .Focus()
            If .Rows.Count > 0 Then
                .ActiveRow = .Rows(0) : .ActiveCell = .Rows(0).Cells("KA01")
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
        End With
        tsm_SPALTEN.ShowDropDown()
    End Sub
#End Region

#End Region

#Region "Tools"
    Private Sub cnm_RECHNER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm_RECHNER.Click
        ' Starts the Windows calculator as a separate process that is not waited on.
        ' tsb_CALC_Click uses RECHNER instead.
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    ''' <summary>
    ''' Pattern shared by the tool items: the child form opens modally while this form is disabled,
    ''' and Finally re-enables this form even on the early Return. If the dialog throws, the error
    ''' goes to Fehlermeldung, the child is not disposed and the reload below is skipped.
    ''' </summary>
    Private Sub tsm_NR210_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NR210.Click
        Dim daZusatz As New KABZG220
        daZusatz.ShowInTaskbar = False
        Try
            Me.Enabled = False : daZusatz.ShowDialog() : daZusatz.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' Reload after the dialog closes, so changes made there appear in the list.
        L_HOLE_PS()
        L_OZ_LIST()
    End Sub
    Private Sub tsm_KABKA111_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABKA111.Click
        ' The current project number goes into PROJEKT_AKT before KABKA111 is created.
        PROJEKT_AKT = PROJEKT_NR
        Dim daZusatz As New KABKA111
        daZusatz.ShowInTaskbar = False
        Try
            Me.Enabled = False : daZusatz.ShowDialog() : daZusatz.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try
        ' KA data is also reloaded here, ahead of L_HOLE_PS and L_OZ_LIST.
        L_HOLE_KA() : L_HOLE_PS() : L_OZ_LIST()
    End Sub
    Private Sub tsm_KABPU220_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABPU220.Click

        Dim daZusatz As New KABPU220
        daZusatz.ShowInTaskbar = False
        Try
            Me.Enabled = False : daZusatz.ShowDialog() : daZusatz.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try
        'wenn Abgabesumme>0 dann kann diese bearbeitung
        If ABGABESUMME > 0 Then
            Dim DaZusatz2 As New KABUM218
            DaZusatz2.ShowInTaskbar = False
            Try
                Me.Enabled = False : DaZusatz2.ShowDialog() : DaZusatz2.Dispose()
            Catch ex As Exception
                Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
                ' Returning here leaves ABGABESUMME above 0 and skips the reload below.
                Return
            Finally
                Me.Enabled = True
            End Try
            ' Reset so that a later run opens KABUM218 again only if ABGABESUMME is raised once
            ' more.
            ABGABESUMME = 0
        End If

        L_HOLE_PS()
        L_OZ_LIST()
    End Sub
    Private Sub tsb_KAL250_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KAL250.Click
        ' The toolbar button forwards to the menu item, so both run one handler.
        tsm_KAL250.PerformClick()
    End Sub
    Private Sub tsm_250_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL250.Click
        ' The wait cursor is set before KAL250 is constructed, so the load time is covered. Unlike
        ' the items above, there is no reload after this dialog.
        Cursor.Current = Cursors.WaitCursor
        Dim daZusatz As New KAL250
        daZusatz.ShowInTaskbar = False
        Try
            Me.Enabled = False : daZusatz.ShowDialog() : daZusatz.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try

    End Sub
    Private Sub tsm_255_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_255.Click
        Cursor.Current = Cursors.WaitCursor
        ' Forwards to tsm_KABUR255, whose handler opens the dialog.
        tsm_KABUR255.PerformClick()
    End Sub
    Private Sub tsm_KABUR255_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABUR255.Click

        Dim daZusatz As New KABUR255
        daZusatz.ShowInTaskbar = False
        Try
            Me.Enabled = False : daZusatz.ShowDialog() : daZusatz.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True) : Dim fm As New Fehlermeldung(st, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        ' Restores fixed splitter positions and a 1280 x 1024 size at the origin, then maximizes
        ' the window.
        SPLITTER_VER.SplitterDistance = 800
        SPLITTER_HOR.SplitterDistance = 150
        x_pos = 0 : y_pos = 0 : Me.Width = 1280 : Me.Height = 1024
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        ' The row height is set only when OZANZ has an active row.
        If OZANZ.ActiveRow IsNot Nothing Then OZANZ.ActiveRow.Height = 25
        ' L_SETZE_VG runs before L_OZ_LIST rebuilds the grid.
        L_SETZE_VG() : L_OZ_LIST()
    End Sub
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' When neither export option is checked, the label keeps whatever text it had before.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Kalkulation --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Kalkulation --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Kalkulation --> Excel"
        End If
    End Sub
    ''' <summary>
    ''' If tsm_08 is unchecked at this point, it is checked again and the handler stops without
    ''' reloading. Otherwise the other four grade items are cleared, so one choice stays selected,
    ''' and the list is rebuilt. Both paths reopen both menus.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False : tsm_10.Checked = False : tsm_11.Checked = False : tsm_12.Checked = False
        L_OZ_LIST() : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Mirrors tsm_08_Click, keeping tsm_09 as the single choice.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False : tsm_10.Checked = False : tsm_11.Checked = False : tsm_12.Checked = False
        L_OZ_LIST() : tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub
#End Region

#Region "DataGrid"

#End Region

#Region "Ausgabe nach Excel"

#End Region

#Region "Suche"

#End Region

#Region "Sonstige - Subs - Funktionen"

#End Region

End Class
