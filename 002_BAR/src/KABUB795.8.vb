' Runs a form that loads data for transfer to controlling, lists it in the PRANZ grid and starts
' the transfer itself with F8 through L_UEBERGABE. On Load, L_START checks access, opens two ODBC
' connections and calls the L_HOLE_* loaders. It then prepares empty-schema adapters with command
' builders for KABPRO, KABKOA and CTEPOS, so later code can add rows and write them back. F2
' toggles the MARK column of every grid row, and F7 or Escape closes the form. StartMerker links
' L_START, the first Paint and the window-reset menu item, and FormClosed saves through L_SETZE_VG
' before it closes the connections.
Imports CYLARIA.ENTW.iBS

Partial Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Caption text; L_START assigns it to Me.Text once the connections are open.
    ''' </summary>
    Private Me_Text As String = "795 Übergabe Sollkosten an Controlling [11.03.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKASMAT As New Odbc.OdbcDataAdapter
    Dim dtKASMAT As New DataTable
    Dim cbKASMAT As New Odbc.OdbcCommandBuilder
    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABKOAX As New Odbc.OdbcDataAdapter
    Dim dtKABKOAX As New DataTable
    Dim daKABKOE As New Odbc.OdbcDataAdapter
    Dim dtKABKOE As New DataTable
    Dim daKASSDA As New Odbc.OdbcDataAdapter
    Dim dtKASSDA As New DataTable
    Dim daCTEPOS As New Odbc.OdbcDataAdapter
    Dim dtCTEPOS As New DataTable
    Dim cbCTEPOS As New Odbc.OdbcCommandBuilder
    Dim dtKA As New DataTable
    Dim drKA As DataRow = dtKA.NewRow

    Private Sub L_START()

        ' When VerboteneVarianten contains "795", only the denial prompt is built and shown.
        ' L_START then returns before any connection is opened, so the form stays without data.
        If BAR_Global.VerboteneVarianten.IndexOf("795") >= 0 Then
            BAR_Global.ASKText = ""
            ' PutItemID fills ASKText key by key: T0 to T5 hold the message lines, B0 to B5 the
            ' button captions and BI the icon marker. Empty entries are set explicitly so no text
            ' is left from an earlier prompt.
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            ' DollarStatus is reset before BAR_Subs.ASK, which reads the prepared ASKText.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If
        KASOUT.START_INI()

        'Schriftart anpassen
        L_SCHRIST()

        ' PALAB receives the form itself.
        PALAB(Me)

        ' Marks that the first Paint has not happened yet; KABUB795_Paint clears it, and tsm_NORM
        ' ignores clicks until then.
        StartMerker = True

        ' A failed open is reported, sets DollarStatus to -999 and leaves L_START before the
        ' table preparation.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            BAR_Global.DollarStatus = -999
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        PRANZ.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On short screens, Panel1 is anchored left, right and top and the window is shrunk to
        ' fit, e.g. SCREEN_VER 768 gives Me.Height 718.
        If BAR_Global.SCREEN_VER < 866 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If


        ' The three loaders run after both connections are open and before the adapters below are
        ' prepared.
        L_HOLE_VG()

        L_HOLE_PR()

        L_HOLE_SA()

        Dim cmdKABPRO As New Odbc.OdbcCommand
        cmdKABPRO.Parameters.Clear()
        Try
            With cmdKABPRO
                .Connection = cnnPGMKAIBS
                ' The FIRMA = -1 filter is used so that Fill gives dtKABPRO the column layout of
                ' KABPRO; the command builder needs that select to derive its commands.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmdKABPRO
            dtKABPRO = New DataTable
            ' Any failure in this block or the following ones reports the error and leaves
            ' L_START. DollarStatus is not changed, and the tooltip and MONAT setup at the end is
            ' skipped.
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            ' The builder can only be created after SelectCommand is set, since it derives INSERT,
            ' UPDATE and DELETE from that select. The argument True makes parameter names follow
            ' the source column names.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim cmdKABKOA As New Odbc.OdbcCommand
        cmdKABKOA.Parameters.Clear()
        Try
            With cmdKABKOA
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            ' The KABKOA adapter, table and builder live in BAR_Global, so this replaces the
            ' shared dtKABKOA with a fresh table that any other code reading BAR_Global sees too.
            BAR_Global.daKABKOA.SelectCommand = cmdKABKOA
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            BAR_Global.cbKABKOA = New Odbc.OdbcCommandBuilder(BAR_Global.daKABKOA)
            BAR_Global.daKABKOA.InsertCommand = BAR_Global.cbKABKOA.GetInsertCommand(True)
            BAR_Global.daKABKOA.UpdateCommand = BAR_Global.cbKABKOA.GetUpdateCommand(True)
            BAR_Global.daKABKOA.DeleteCommand = BAR_Global.cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim cmdCTEPOS As New Odbc.OdbcCommand
        cmdCTEPOS.Parameters.Clear()
        Try
            With cmdCTEPOS
                ' CTEPOS is read and written through the DBIBS connection, while KABPRO and KABKOA
                ' use the KAIBS connection.
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM CTEPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daCTEPOS.SelectCommand = cmdCTEPOS
            dtCTEPOS = New DataTable
            daCTEPOS.Fill(dtCTEPOS)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbCTEPOS = New Odbc.OdbcCommandBuilder(daCTEPOS)
            daCTEPOS.InsertCommand = cbCTEPOS.GetInsertCommand(True)
            daCTEPOS.UpdateCommand = cbCTEPOS.GetUpdateCommand(True)
            daCTEPOS.DeleteCommand = cbCTEPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' Tooltips end up enabled only when the global switch BAR_Global.TOOLTIP_EIN is on and the
        ' tsm_TT menu item is checked. With the global switch off, the menu item is also
        ' unchecked.
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        If Not BAR_Global.TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' MONAT starts from GL.GLModule.MonatErsterTag applied to today's date.
        MONAT.Value = GL.GLModule.MonatErsterTag(Date.Today)
        MONAT.Appearance.BackColor = BAR_Global.HeaderFarbe

    End Sub
    ''' <summary>
    ''' Applies the font style in order of priority: a global "Bold" setting wins, then the
    ''' tsm_SCHRIST menu check, then a global "Regular". With any other global value and the menu
    ''' item unchecked, fonts stay as designed. Only direct children of the form are changed, not
    ''' controls nested inside panels.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then
            For Each ar As Control In Me.Controls
                ar.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If

        If tsm_SCHRIST.Checked Then
            For Each ar As Control In Me.Controls
                ar.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If

        If BAR_Global.SCHRIST = "Regular" Then
            For Each ar As Control In Me.Controls
                ar.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Maps function keys to button clicks: F2 clicks F2, Escape or F7 clicks F7, so Escape closes
    ''' the form, and F8 clicks F8. Focus moves to the button first, and returning True consumes the
    ''' key. Ctrl+F and End have empty branches and go on to the base handling like every other key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = (Keys.F2) Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = (Keys.Escape) Or keyData = (Keys.F7) Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = (Keys.F8) Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = (Keys.End) Then
        End If
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef Msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Enter Then

            ' Only an Enter message whose LParam equals this exact value is turned into Tab; every
            ' other Enter is passed to the base class unchanged.
            If CInt(Msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(Msg, keyData)

    End Function
    Private Function InitPGM() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' A null field becomes an empty selection because DBNull.ToString gives "". Any other value is
    ''' converted with CInt and selected.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                                   ByVal ue_FeldName As String, _
                                   ByRef ue_UCBO As iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Both a null field and a stored 0 show as 0 in the editor. The Integer and Long variants
    ''' below show an empty editor instead, e.g. a stored 0 gives Value = Nothing there.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                                   ByVal ue_FeldName As String, _
                                   ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If


    End Sub
    ''' <summary>
    ''' A stored 0 and a null field both give an empty editor (Nothing), and a stored 5 shows 5.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                                   ByVal ue_FeldName As String, _
                                   ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                                   ByVal ue_FeldName As String, _
                                   ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' An empty selection is written as DBNull when ue_DBNull is True and as ue_Wert otherwise. Any
    ''' selected value is stored with CInt.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As iBSuCombo, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing, an empty text and 0 in the editor are all treated as no value. Such input writes
    ''' DBNull when ue_DBNull is True and ue_Wert otherwise. For example, editor 0 with ue_DBNull
    ''' False and ue_Wert 0 writes 0, and editor 12.5 writes 12.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UNE As iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If

                End If
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UNE As iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                ' The zero test uses CDbl while the stored value uses CInt, so 0.4 passes the test
                ' and is written as CInt(0.4) = 0 rather than DBNull or ue_Wert.
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If

                End If
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UNE As iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                ' Here the zero test itself uses CLng, so 0.4 rounds to 0 and is treated as no
                ' value, unlike UNE2DBInteger.
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If

                End If
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' Translation runs after L_START, even when L_START left early on denied access or a failed
    ''' connection.
    ''' </summary>
    Private Sub KABUB795_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub
    Private Sub KABUB795_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' The F7 button flashes its highlight color for 100 ms before the state is saved.
        F7.BackColor = BAR_Global.F7Farbe

        Me.Refresh()

        System.Threading.Thread.Sleep(100)

        F7.BackColor = BAR_Global.F7_FARBE_H

        ' L_SETZE_VG runs before the form is disposed and before the connections are closed.
        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        ' The connections are closed here for both modal and modeless use, including the case
        ' where they were never opened.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        If Not Me.Modal Then
            ' The menu is told about the end only for modeless use, using the form's Name.
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub
    Private Sub KABUB795_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated


    End Sub

    Private Sub KABUB795_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub
    ''' <summary>
    ''' Only the first Paint after L_START acts: it clears StartMerker and moves focus to the PRANZ
    ''' grid. Every later repaint, for example the one LocationChanged forces, returns at once.
    ''' </summary>
    Private Sub KABUB795_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint


        If StartMerker = True Then
            StartMerker = False
        Else
            Exit Sub
        End If
        PRANZ.Focus()

    End Sub
    ''' <summary>
    ''' Set True at field creation and again in L_START; cleared by the first Paint.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim HITS As Integer = 0
    ''' <summary>
    ''' X_POS and Y_POS are reset to 0 by tsm_NORM before the desktop bounds are set.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    ''' <summary>
    ''' The button caption doubles as the toggle state. The caption is switched first and then read
    ''' back, so a click on "F2: Alle Markieren" sets MARK True in every row and switches the
    ''' caption to "F2: Alle Demarkieren". The next click clears every mark.
    ''' </summary>
    Private Sub F2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2.Click


        If F2.Text = "F2: Alle Markieren" Then
            F2.Text = "F2: Alle Demarkieren"
        Else
            F2.Text = "F2: Alle Markieren"
        End If


        Dim EN As Infragistics.Win.UltraWinGrid.RowEnumerator = PRANZ.Rows.GetEnumerator

        While EN.MoveNext
            Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow = EN.Current
            If F2.Text = "F2: Alle Demarkieren" Then
                ROW.Cells("MARK").Value = True
            Else
                ROW.Cells("MARK").Value = False
            End If
        End While

    End Sub
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim AnzahlFehler As Integer = 0
    Dim D3 As Integer = 0

    Dim BNR As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub
    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        BAR_Subs.EDITOR()
    End Sub
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        ' Delegates to the menu item, so the toolbar button shares the StartMerker guard and the
        ' window reset.
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Clicks before the first Paint are ignored.
        If StartMerker Then
            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0
        ' The window is reset to the top-left corner at 818 by 873, and the new bounds are saved
        ' through L_SETZE_VG.
        Me.Width = 818
        Me.Height = 873
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    Private Sub KABUB795_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Dim xx As Integer = Me.Location.X
        Dim yy As Integer = Me.Location.Y
        ' Every move writes the current form coordinates into the status strip and repaints the
        ' form.
        Me.iBS_SetStatusText("X=" & CStr(xx) & " Y=" & CStr(yy))
        Me.Refresh()
    End Sub

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        ' DollarStatus -1 tells the caller the form was left with F7 or Escape. It is set before
        ' Close, so it is in place when FormClosed runs.
        BAR_Global.DollarStatus = -1
        F7.BackColor = BAR_Global.F7Farbe

        Me.Refresh()

        System.Threading.Thread.Sleep(100)

        ' Close raises FormClosed, which saves through L_SETZE_VG, closes the connections and, for
        ' modeless use, disposes the form. The color reset after this line comes after all of
        ' that.
        Me.Close()

        F7.BackColor = BAR_Global.F7_FARBE_H


    End Sub
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        ' The F8 button flashes for 100 ms before the transfer starts, so the press is visible
        ' even when L_UEBERGABE blocks the UI.
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H

        L_UEBERGABE()

    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

End Class
