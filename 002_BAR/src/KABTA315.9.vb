' Prepares the KABTA315 form: it opens the two ODBC connections, builds adapters with generated
' insert, update and delete commands for KABPRZ, KABMEK and KABMED, and then loads the current
' firm's and project's data into the form's fields and grid. L_START drives the sequence and must
' run before anything else, because the loaders it calls reuse the connections, adapters and
' DataTable fields it sets up. DollarStatus is shared by all steps as a status flag, and a
' negative value closes the form. L_HOLE_BL turns KABMEK rows into the grid table dtMEK and uses
' L_PB_ANZ to show a progress bar while it does so.
Imports Microsoft
Imports System.Data.Odbc
Imports System.Math
Imports System.Windows
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Variablen.............................................................. "



#End Region

#Region " L_START (Initialisieren-Prozedur)............................................. "
    Public Sub L_START()
        KASOUT.START_INI()
        L_SCHRIST()                                                   'Schriftart im Formular anpassen
        PALAB(Me)                                                   'Position und Größe des Formulares anpassen; Restliche Objecte instanziieren, Tooltip und Statusbartext mit Sprache abgleichen
        MEEIN.Hide()
        RTB_LANG.Visible = False
        LetztesProgramm = "KABTA315"
        ' DollarStatus is reset here so that only failures from this start-up can close the form
        ' at the status check further down.
        DollarStatus = 0

        ' A connection that fails to open only sets DollarStatus to -999. Start-up goes on, and
        ' that value is acted on after the loaders have run.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Dim cmdKABPRZ As New OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 filter fills the table's column layout. OdbcCommandBuilder reads this
            ' select command to generate the insert, update and delete statements below, so
            ' SelectCommand must be set before the builder is created.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
            ' A failure on KABPRZ ends start-up at once. The KABMEK and KABMED blocks below only
            ' report their errors and then continue.
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            ' Passing True makes the generated commands name their parameters after the source
            ' columns.
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' This block follows the same column-layout pattern as KABPRZ, but for KABMEK.
        Dim cmdKABMEK As New OdbcCommand
        cmdKABMEK.Parameters.Clear()
        Try
            cmdKABMEK.Connection = cnnPGMKAIBS
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
            cmdKABMEK.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

        ' This block follows the same column-layout pattern, for KABMED.
        Dim cmdKABMED As New OdbcCommand
        cmdKABMED.Parameters.Clear()
        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
            cmdKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

        ' The loaders run after the adapters exist. L_HOLE_BL swaps daKABMEK.SelectCommand and
        ' dtKABMEK for a project-filtered query, and the command builder's generated statements
        ' stay attached to the adapter.
        L_HOLE_VG()
        L_HOLE_BL()
        L_OZ_TREE()

        ' A negative DollarStatus, such as the -999 from a failed connection, closes the form
        ' before any input field is prepared.
        If DollarStatus < 0 Then Me.Close() : Exit Sub

        START_ADR.ForeColor = FARBE_WIF_V
        START_ADR.BackColor = FARBE_WIF_H

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' If tooltips are switched off globally, the menu item is unchecked and tooltips are
        ' disabled. Otherwise tooltips are disabled only when the menu item is unchecked.
        If TOOLTIP_EIN = False Then tsm_TT.Checked = False : UTOOLTIP.Enabled = False Else If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False

        ' The same KABMED command object is reused, so its parameters are cleared first. The rows
        ' are ordered by ADRESSE descending, which puts the highest address in the first row. An
        ' empty result falls back to the start address "0001A0", and otherwise the start address
        ' is handled by L_ADR_HOCH.
        cmdKABMED.Parameters.Clear()
        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
            cmdKABMED.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABMED.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                START_ADR.Value = "0001A0"
            Else
                L_ADR_HOCH()
            End If
        Catch ex As Exception
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(cmdKABMED) Then cmdKABMED.Dispose()
        End Try
        ' After the start address is set, input begins at BLATT. BLATT gets the active colours and
        ' the focus, the setup fields are enabled, and B_ADD stays disabled.
        StartMerker = False
        iBS_SetStatusText("Nummer des Aufmaßblattes (001, 002...999 oder dgl.) eingeben, dann mit 'Enter' weiter.")
        Me.Refresh()
        BLATT.ForeColor = FARBE_AKT_V
        BLATT.BackColor = FARBE_AKT_H
        BLATT.Focus()
        BLATT_T01.Enabled = False
        START_ADR.Enabled = True
        SCHRITT.Enabled = True
        VORGABE.Enabled = True
        F8.Enabled = True
        B_ADD.Enabled = False
        ' dtKOM is a fresh table with a single string column, KOM.
        dtKOM = New DataTable
        dtKOM.Columns.Add("KOM", GetType(String))

        BLATT_SUM.Appearance.ForeColor = FARBE_ANZ_V
        BLATT_SUM.Appearance.BackColor = FARBE_ANZ_H
        Dim cmd_KABPOS As New OdbcCommand
        cmd_KABPOS.Parameters.Clear()
        cmd_KABPOS.Connection = cnnPGMKAIBS
        ' ODBC binds "?" placeholders by position, so the parameters must be added in the same
        ' order as they appear in the WHERE clause. OZ is compared as text against the fixed key,
        ' and rows with KZ_MAS_AUS NULL count the same as "F".
        cmd_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) ORDER BY OZ"
        cmd_KABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        cmd_KABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        MacheCmdParameterBool(cmd_KABPOS, "KZ_STUFE", False)
        cmd_KABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
        cmd_KABPOS.Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"

        cmd_KABPOS.CommandType = CommandType.Text
        daKABPOS.SelectCommand = cmd_KABPOS
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' VORGABE is only ever raised, never lowered. With VORGABE at 10, 25 matching positions
        ' set it to 25, while 8 positions leave it at 10.
        If dtKABPOS.Rows.Count > iBSDec(VORGABE.Value) Then VORGABE.Value = dtKABPOS.Rows.Count

        Exit Sub

    End Sub
#End Region


#Region " L_SCHRIFT (Schriftart zuweisen)............................................ "
    ''' <summary>
    ''' Bold is used when SCHRIST is "Bold" or the menu item is checked, and Regular is used when
    ''' SCHRIST is "Regular". Any other value leaves the fonts as they are. Me.Controls holds only
    ''' the form's direct children.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctlR As Control In Me.Controls
                ctlR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctlR As Control In Me.Controls
                ctlR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctlR As Control In Me.Controls
                ctlR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If
        ' These five input fields are set to bold whatever the branch above chose.
        BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        START_ADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        SCHRITT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        VORGABE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        BLATT_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
    End Sub
#End Region

#Region " L_PB_ANZ....................................................... "
    ''' <summary>
    ''' ART "AUS" hides the bar. Any other value resets the bar, shows it, and sets its maximum to a
    ''' reduced version of V_MAX.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If
        UPB.Value = 0
        UPB.Show()

        ' A count below 50 is used unchanged. Larger counts are divided by their band's divisor
        ' minus one, rounded away from zero. For example, 250 gives 250/50-1 = 4, 75 gives 7.5-1 =
        ' 6.5, which rounds to 7, and 6000 gives 6000/1000-1 = 5.
        If V_MAX < 50 Then
        ElseIf V_MAX < 100 Then
            V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 500 Then
            V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 1000 Then
            V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 2000 Then
            V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 3000 Then
            V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 4000 Then
            V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 5000 Then
            V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
        Else
            V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
        End If

        UPB.Maximum = V_MAX

        ' With UPB_WiN set, the bar uses the themed look. Otherwise it is drawn with the
        ' configured fore and back colours.
        If UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1

        Exit Sub

    End Sub
#End Region

#Region " L_HOLE_BL....................................................... "
    ''' <summary>
    ''' L_HOLE_BL fills dtMEK, the table bound to the BLANZ grid, from the project's KABMEK rows
    ''' that have FA_MENGE set. Each row found advances the progress bar by one step.
    ''' </summary>
    Private Sub L_HOLE_BL()
        If DollarStatus > 0 Then DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        dtMEK = New DataTable
        dtMEK.Columns.Add("BNR", GetType(String))
        dtMEK.Columns.Add("TEX", GetType(String))
        dtMEK.Columns.Add("AKT", GetType(Boolean))
        dtMEK.Columns.Add("T02", GetType(String))
        dtMEK.Columns.Add("T03", GetType(String))

        Dim cmd_KABMEK As New OdbcCommand
        Try
            cmd_KABMEK.Connection = cnnPGMKAIBS
            ' BLATT DESC lists the highest sheet number first, and the grid keeps that order.
            cmd_KABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND FA_MENGE = ? ORDER BY BLATT DESC"

            cmd_KABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd_KABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MacheCmdParameterBool(cmd_KABMEK, "FA_MENGE", True)

            cmd_KABMEK.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmd_KABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' When no sheet is found, only a message with a single OK button is shown. The method
            ' then returns before BLANZ is shown or bound and before the progress bar and cursor
            ' are reset.
            If dtKABMEK.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In diesem Projekt existiert noch kein Aufmaßblatt!")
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

                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ' After an error is reported, the method continues with whatever dtKABMEK holds at
            ' that point.
            Dim FUM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not IsNothing(cmd_KABMEK) Then cmd_KABMEK.Dispose()
        End Try

        ' The progress bar is sized from the row count and is stepped once per row in the loop
        ' below.
        L_PB_ANZ("EIN", dtKABMEK.Rows.Count)

        Dim BNR, T01, T02, T03 As String
        Dim AKT As Boolean

        BNR = ""
        T01 = ""
        T02 = ""
        T03 = ""
        AKT = True

        For row As Integer = 0 To dtKABMEK.Rows.Count - 1
            UPB.PerformStep()
            BNR = iBSStr(dtKABMEK.Rows(row).Item("BLATT")).Trim
            T01 = iBSStr(dtKABMEK.Rows(row).Item("TEXT_01")).Trim
            T02 = iBSStr(dtKABMEK.Rows(row).Item("TEXT_02")).Trim
            T03 = iBSStr(dtKABMEK.Rows(row).Item("TEXT_03")).Trim
            ' A missing or false AKTIV_KZ, as read by iBSBool, makes the row inactive.
            If iBSBool(dtKABMEK.Rows(row).Item("AKTIV_KZ")) Then
                AKT = True
            Else
                AKT = False
            End If
            ' The values are added by position, so their order must match the column order BNR,
            ' TEX, AKT, T02, T03. TEXT_01 goes into the TEX column.
            dtMEK.Rows.Add(BNR, T01, AKT, T02, T03)
        Next
        BLANZ.Show()
        ' The grid is bound only after all rows are added, so it receives the complete table.
        BLANZ.DataSource = dtMEK
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

        Exit Sub

    End Sub
#End Region

End Class
