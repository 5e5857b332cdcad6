Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Form erzeugen "

    ''' <summary>
    ''' Builds the distinct, trimmed GRUPPE values of KABKOA for BAR_Global.PR_FIRMA and PROJEKT_AKT
    ''' into a one-column table, binds it to DD_ZG and preselects "A". As a side effect it also
    ''' replaces BAR_Global.dtKABKOA and the adapter's SelectCommand.
    ''' </summary>
    Private Sub L_HOLE_GR()
        Dim dt As New DataTable
        dt.Columns.Add("ZGR", GetType(String))
        Dim ZEILE As String
        ' Unbinding first means that an empty or failed load leaves DD_ZG without a list rather
        ' than with the previous project's groups.
        DD_ZG.DataSource = Nothing
        '======================== Aufträge holen
        Dim oCmdGr As New Odbc.OdbcCommand
        Try
            oCmdGr.Connection = cnnPGMKAIBS
            ' The ORDER BY on GRUPPE places equal groups next to each other, which the duplicate
            ' skip below depends on.
            oCmdGr.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            oCmdGr.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            oCmdGr.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            oCmdGr.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = oCmdGr
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            If Not oCmdGr Is Nothing Then
                oCmdGr.Dispose()
            End If
        End Try

        Try
            ' With no rows, Rows.Item(0) throws; the catch reports the error and exits before
            ' binding, so DD_ZG stays empty.
            ZEILE = GL.GLModule.iBSStr(BAR_Global.dtKABKOA.Rows.Item(0).Item("GRUPPE")).Trim
            dt.Rows.Add(New Object() {ZEILE})
            ' Only a value that differs from the one before it is added. For example, rows A, A,
            ' B, B, C yield A, B, C. Row 0 is visited again but is skipped because it matches
            ' ZEILE.
            For I = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                If ZEILE = GL.GLModule.iBSStr(BAR_Global.dtKABKOA.Rows.Item(I).Item("GRUPPE")).Trim Then
                    Continue For
                End If
                ZEILE = GL.GLModule.iBSStr(BAR_Global.dtKABKOA.Rows.Item(I).Item("GRUPPE")).Trim
                dt.Rows.Add(New Object() {ZEILE})
            Next I
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        DD_ZG.DataSource = dt
        DD_ZG.ValueMember = "ZGR"
        ' Setting Value can raise DD_ZG_ValueChanged, which loads the grid for group "A".
        DD_ZG.Value = "A"
        DD_ZG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_ZG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' On every group change the grid is reloaded and the cursor is placed in the ZFAK cell of the
    ''' first row. This needs L_HOLE_KA to leave ZFANZ with at least one row, or Rows(0) fails.
    ''' </summary>
    Private Sub DD_ZG_ValueChanged(sender As Object, e As EventArgs) Handles DD_ZG.ValueChanged
        L_HOLE_KA()
        ZFANZ.Focus()
        ZFANZ.Rows(0).Cells("ZFAK").Activated = True
        ZFANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' Shows the drop-down as a single narrow, header-less column ZGR in the display colours. Every
    ''' other column of the band is hidden.
    ''' </summary>
    Private Sub DD_ZG_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_ZG.InitializeLayout
        Try
            Dim b As UltraGridBand

            DD_ZG.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_ZG.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            b = e.Layout.Bands(0)
            b.ColHeadersVisible = False

            Dim c As UltraGridColumn
            For Each c In b.Columns
                c.Header.Appearance.TextVAlign = VAlign.Middle
                c.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                c.CellAppearance.TextVAlign = VAlign.Middle
                Select Case c.Key.ToLower
                    Case "zgr"
                        c.Header.Caption = ""
                        c.Width = 30
                        c.CellAppearance.TextHAlign = HAlign.Center
                        c.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        c.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        c.Hidden = True
                End Select
            Next

            ' i goes from -1 to 0, so ZGR is placed first.
            Dim i As Integer = -1
            i += 1
            e.Layout.Bands(0).Columns("ZGR").Header.VisiblePosition = i
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole form setup in order: Excel init, fonts, PALAB, connections, screen size, data
    ''' loads, default values, write commands, tooltips and colours. Any failure in the
    ''' write-command section exits early and skips the tooltip and colour steps after it.
    ''' </summary>
    Private Sub L_START()
        '
        ' Formularinitialisierung
        '
        KASOUT.START_INI()              ' Initialisierung Excel
        ' Fonts are set before PALAB and before the data loads.
        L_SCHRIST()

        PALAB(Me)
        StartMerker = True


        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed connection open only sets DollarStatus to -999, and setup continues with
            ' the data loads.
            DollarStatus = -999
        End Try

        ZFANZ.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)

        '
        ' Farben bzw. Schrift
        '
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H


        '
        ' Max Werte festlegen und neu skalieren
        '
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        ' On a screen less than 743 pixels high, the panel is also anchored right and the form is
        ' made 50 pixels shorter than the screen.
        If SCREEN_VER < 743 Then                        ' kleines NB
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)

        '
        ' Daten holen
        '
        L_HOLE_VG()
        ' L_HOLE_GR has to run before L_HOLE_KA, because the group list exists only after it has
        ' run.
        L_HOLE_GR()
        L_HOLE_KA()

        ' Vorgabewerte lesen
        L_LESE_ST()

        Dim oCmd As New Odbc.OdbcCommand
        Dim oCmdKOA As New Odbc.OdbcCommand

        oCmd.Parameters.Clear()
        Try
            oCmd.Connection = cnnPGMKAIBS
            ' This select sets the columns that cbKABPRZ uses to generate the insert, update and
            ' delete commands below; its filter is FIRMA = -1.
            oCmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            oCmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = oCmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            ' Passing True makes the generated parameters use the column names.
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        oCmdKOA.Parameters.Clear()
        Try
            oCmdKOA.Connection = cnnPGMKAIBS
            ' This replaces the dtKABKOA and SelectCommand that L_HOLE_GR set. DD_ZG keeps its own
            ' list, but the global table no longer holds the project rows loaded earlier.
            oCmdKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            oCmdKOA.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = oCmdKOA
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace()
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
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '
        ' Tooltips
        '
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        '
        ' EDIT Kontroll
        '

        SK_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        SK_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        LN_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LN_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H


        ' If the global tooltip switch is off, tooltips and the menu check are forced off. If it
        ' is on, the menu check still decides, because an unchecked tsm_TT disables them.
        If Not BAR_Global.TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Sets 8-point Microsoft Sans Serif on the form's direct child controls. SK_PRO and LN_PRO are
    ''' set explicitly as well. Bold is used when SCHRIST is "Bold" or the menu is checked, and
    ''' Regular when SCHRIST is "Regular". Any other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            For Each con As Windows.Forms.Control In Me.Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            SK_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each con As Windows.Forms.Control In Me.Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            SK_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each con As Windows.Forms.Control In Me.Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            SK_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            LN_PRO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' When the black-and-white option is checked, it fills ASKText with one text line (T0), a
    ''' single OK button (B0) and BI = "I", then shows the message through ASK with DollarStatus
    ''' reset to 0.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Beim Export nach Excel oder PDF erfolgt die Ausgabe in Schwarz/Weiß")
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
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            ASK()
        End If
        '
        ' Das immer als letztes 
        '
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' F7 or Escape clicks F7, and F8 clicks F8. Escape is caught by the first branch, so only F8
    ''' reaches the second. Ctrl+F, End and all other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 OrElse keyData = Keys.Escape Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Return becomes a TAB only when the message's LParam equals 20080415. Any other Return is
    ''' handled normally.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A DBNull field gives an empty ToString and clears the combo. Otherwise the field is
    ''' converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        ' Datenbankwert in Combo einstellen als Int32
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field sets the editor to 0, not
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Datenbankwert in Numerischen Editor einstellen als Double, aber der Wert 0 wird nicht übertragen
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' An empty or zero field clears the editor by setting Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Datenbankwert in Numerischen Editor einstellen als Int32, aber der Wert 0 wird nicht übertragen
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Datenbankwert in Numerischen Editor einstellen als long, aber der Wert 0 wird nicht übertragen
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A value in the combo is written with CInt. If the combo is empty, ue_DBNull picks between
    ''' DBNull and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Datenbankwert aus Combo übertragen als Int32
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' An editor value of 0 counts as empty. For example, with 0 in the editor, ue_DBNull False and
    ''' ue_Wert 5, the field gets 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' Datenbankwert aus Numerischen Editor übertragen als Double, aber der Wert 0 wird nicht aus dem Editor übertragen
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, which rounds. For example, 2.5
    ''' passes the test and stores 2, and 0.4 passes and stores 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Datenbankwert aus Numerischen Editor übertragen als Int32, aber der Wert 0 wird nicht aus dem Editor übertragen
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty, Nothing and 0 all lead to the fallback: DBNull when ue_DBNull is True, otherwise
    ''' ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Datenbankwert aus Numerischen Editor übertragen als long, aber der Wert 0 wird nicht aus dem Editor übertragen
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so it applies to the captions and fonts that setup has
    ''' already set.
    ''' </summary>
    Private Sub KABZG111_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' "AUS" hides the progress bar. Any other ART resets it to 0 with maximum V_MAX and step 1. It
    ''' then uses the themed look when UPB_WiN is set, or the configured colours otherwise.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, Optional ByVal V_MAX As Integer = 0)
        If ART = "AUS" Then ' nicht benötigt 
            UPB.Hide()
            Exit Sub
        Else
            ' Value is reset before Maximum changes, so 0 stays in range even with the default
            ' V_MAX of 0.
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
            Exit Sub
        End If
    End Sub

#End Region

End Class
