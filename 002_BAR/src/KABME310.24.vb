' Prepares this form's ODBC adapters, function-key handling, value transfer between data rows and
' editor controls, a progress bar, and a lookup from GLME. L_KAB_INI gives six adapters a select
' command on cnnPGMKAIBS, then generates their insert, update and delete commands so that changed
' DataTable rows can be written back later. The DB2… helpers fill controls from a row after data
' binding, and the …2DB helpers write control values back into a row before an update; each treats
' empty and zero in its own way. L_LESE_ME reads KALK_NK from GLME over cnnPGMDBIBS into nako.
Option Explicit On

Imports System.Data
Imports System.Data.Odbc

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DB-Variablen"

#End Region

#Region "Lade_KALK_()"

    ''' <summary>
    ''' Repeats one pattern per table: fill a fresh DataTable through the adapter's select command,
    ''' then build write commands from that select. Each step has its own Try, so a failed table is
    ''' reported and the remaining tables are still set up.
    ''' </summary>
    Private Sub L_KAB_INI()
        ' *** KALK_KABPRZ-Tabelle einrichten / Allgem. Kalkulationsparameter
        Dim cmdKABPRZ As New OdbcCommand
        Dim cmdKABPOS As OdbcCommand
        Dim cmdKABPOS1 As OdbcCommand
        Dim cmdKABMEK As OdbcCommand
        Dim cmdKABMED As OdbcCommand
        Dim cmdKABME4 As OdbcCommand

        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' The filter FIRMA = -1 still gives the DataTable all of the table's columns but loads
            ' only rows that carry that FIRMA value, so the table starts with the schema and, in
            ' most cases, few or no rows.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            ' The builder created below derives its commands from this SelectCommand, so it has to
            ' be assigned before GetInsertCommand and the other Get calls run.
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            ' The exception and current stack trace go to GL.Fehlermeldung, and the method then
            ' carries on. If Fill fails here, the builder step below still runs.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            ' GetInsertCommand(True) and the other Get calls name their parameters after the
            ' source columns. Generating update and delete commands needs a key column in the
            ' select result; otherwise those calls throw and the next Catch reports it.
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        '* ***  KALK_KABPOS-Tabelle einrichten / Kalkulationsparameter für das Kostenabbauprogramm
        cmdKABPOS = New OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        '* ***  KALK_KABPOS1-Tabelle einrichten / Kalkulationsparameter für das Kostenabbauprogramm
        cmdKABPOS1 = New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS1.Connection = cnnPGMKAIBS
            ' Runs the same query as the KABPOS block, but through its own adapter and table, so
            ' dtKABPOS1 is filled, edited and saved apart from dtKABPOS.
            cmdKABPOS1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmdKABPOS1.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmdKABPOS1
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            cbKABPOS1 = New OdbcCommandBuilder(daKABPOS1)
            daKABPOS1.InsertCommand = cbKABPOS1.GetInsertCommand(True)
            daKABPOS1.UpdateCommand = cbKABPOS1.GetUpdateCommand(True)
            daKABPOS1.DeleteCommand = cbKABPOS1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        '* *** KALK_KABMEK-Tabelle einrichten / Kosteneinspartabelle Material
        cmdKABMEK = New OdbcCommand
        cmdKABMEK.Parameters.Clear()
        Try
            cmdKABMEK.Connection = cnnPGMKAIBS
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
            cmdKABMEK.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        '* *** KALK_KABMED-Tabelle einrichten / Kosteneinsparung Material Detailtabelle
        cmdKABMED = New OdbcCommand
        cmdKABMED.Parameters.Clear()
        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
            cmdKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        '* *** KALK_KABME4-Tabelle einrichten / Kosteneinspartabelle Material für Langarbeiten
        cmdKABME4 = New OdbcCommand
        cmdKABME4.Parameters.Clear()
        Try
            cmdKABME4.Connection = cnnPGMKAIBS
            cmdKABME4.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"
            cmdKABME4.CommandType = CommandType.Text
            daKABME4.SelectCommand = cmdKABME4
            dtKABME4 = New DataTable
            ' Failures for this table and its commands are reported like those of the other tables.
            daKABME4.Fill(dtKABME4)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try

        Try
            cbKABME4 = New OdbcCommandBuilder(daKABME4)
            daKABME4.InsertCommand = cbKABME4.GetInsertCommand(True)
            daKABME4.UpdateCommand = cbKABME4.GetUpdateCommand(True)
            daKABME4.DeleteCommand = cbKABME4.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
        End Try
    End Sub

#End Region

#Region "Tastatur-Handling"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Control by itself takes no action here and falls through to the base handler, as End and
        ' every unlisted key do.
        If keyData = System.Windows.Forms.Keys.Control Then

            'Control-Button Click-Event ausgeben
            ' *** ACHTUNG - Nur im Dialog einschalten
        ElseIf keyData = System.Windows.Forms.Keys.F1 Then
            ' Focusing the control first moves focus away from the current editor, so its Leave
            ' and validation events fire before the click handler runs.
            F1.Focus()
            F1.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F4 Then
            ' F4 is the only key whose click is raised without moving focus to it first.
            F4.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F7 Or keyData = System.Windows.Forms.Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.End Then

        End If

        ' Keys not handled above go to the base form's dialog-key processing, which keeps standard
        ' behaviour such as Tab navigation.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Return
                ' Return becomes a Tab keystroke only when the message's LParam equals this fixed
                ' value. Any other Return falls through to the base handler unchanged.
                If msg.LParam.ToInt32 = 20080415 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            Case Keys.Tab
                ' Tab is consumed and resent as an Enter keystroke.
                System.Windows.Forms.SendKeys.Send("{ENTER}")
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Form_Load-Event"

    Private Sub KABME310_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' L_START runs before translation, so the translation pass sees the controls in the state
        ' L_START leaves them in.
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

#End Region

#Region "Lade_START()"

#End Region

#Region "Initialisiere_PGM()"

    Private Function InitPGM() As Boolean
        ' No initialisation is done, and the result is True on every call.
        Return True
    End Function

#End Region

#Region "DB To UltraComboBox..."
    'Holt von der DB ein Integer-Feld und übergibt es an eine iBS.iBSuCombo-Box
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        ' *** ACHTUNG - Immer nach dem Binden der Datenquelle aufrufen!!!

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' DBNull converts to an empty string, so a missing value clears the combo. Any other
            ' value goes through CInt, which throws if the text is not numeric; for example 7
            ' selects value 7.
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

#End Region

#Region "DB To UltraNumericEditor..."
    'Holt von der DB ein Double-Feld und übergibt es an einen iBS.iBSuNumericEditor
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' *** ACHTUNG - Immer nach dem Binden der Datenquelle aufrufen!!!

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' Both zero and a missing value end with the editor showing 0, unlike the Integer and
            ' Long variants, which leave the editor empty.
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    'Holt von der DB ein Integer-Feld und übergibt es an einen iBS.iBSuNumericEditor
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' *** ACHTUNG - Immer nach dem Binden der Datenquelle aufrufen!!!

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' A stored 0 is shown as an empty editor, the same as DBNull. Paired with
            ' UNE2DBInteger, a 0 therefore stays 0 only if the caller passes ue_DBNull False and
            ' ue_Wert 0.
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    'Holt von der DB ein Long-Feld und übergibt es an einen iBS.iBSuNumericEditor
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' *** ACHTUNG - Immer nach dem Binden der Datenquelle aufrufen!!!

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' Same mapping as DB2UNEInteger, using CLng so values beyond the Integer range
            ' survive.
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

#End Region

#Region "UltraComboBox To DB..."

    'Übergibt einen Integer der iBS.iBSuCombo-Box der DB (Feld)
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' *** ACHTUNG - Immer vor dem Updaten aufrufen!!!

        If ue_UCBO.Value IsNot Nothing Then
            ' Any non-Nothing combo value is written through CInt. Only Nothing uses the fallback
            ' below, so a combo value of 0 is stored as 0.
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            ' The fallback is chosen by ue_DBNull: True stores DBNull, and False stores ue_Wert.
            ' For example, an empty combo with False and 0 stores 0.
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region

#Region "UltraNumericEditor To DB..."
    'Übergibt einen Double aus dem iBS.iBSuNumericEditor der DB (Feld)
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' *** ACHTUNG - Immer vor dem Update aufrufen!!!

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ' *** Wert weitergeben
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            ' Zero is handled like an empty editor, so with ue_DBNull True an entered 0 is saved
            ' as DBNull, not 0.
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    'Übergibt einen Integer aus dem iBS.iBSuNumericEditor der DB (Feld)
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' *** ACHTUNG - Immer vor dem Updaten aufrufen!!!

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ' *** Wert weitergeben
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            ' The non-zero test uses CDbl, but the stored value uses CInt, which rounds half to
            ' even. An entry of 0.4 passes the test and is saved as 0, and 2.5 is saved as 2.
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    'Übergibt einen Long aus dem iBS.iBSuNumericEditor der DB (Feld)
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' *** ACHTUNG - Immer vor dem Updaten aufrufen!!!

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ' *** Wert weitergeben
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            ' Here both the test and the stored value use CLng, so an entry of 0.4 rounds to 0 and
            ' takes this fallback branch.
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region

#Region "Progressline"
    ''' <summary>
    ''' ART "AUS" hides UPB and shows CB_FH, CB_FOWI and CB_OFF again. Any other ART swaps them and
    ''' sets up the bar for V_MAX items.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            CB_FH.Visible = True
            CB_FOWI.Visible = True
            CB_OFF.Visible = True
        Else
            UPB.Value = 0
            UPB.Show()
            CB_FH.Visible = False
            CB_FOWI.Visible = False
            CB_OFF.Visible = False
            ' Values below 50 are kept as they are. Larger counts are shrunk by a bucket divisor,
            ' minus one, rounded away from zero. For example 75 gives 7.5 − 1 = 6.5, which rounds
            ' to 7; 250 gives 4; 1500 gives 6.5, which rounds to 7; and 6000 gives 5.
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
            ' The bar fills the width of Panel1 left after subtracting the widths of F1 to F8 and
            ' F11. It gets narrow, or its width turns negative, if those controls take up more
            ' than the panel.
            UPB.Width = Panel1.Width - F1.Width - F2.Width - F3.Width - F4.Width - F5.Width - F6.Width - F7.Width - F8.Width - F11.Width

            UPB.Show()
            ' *********** Progressbar einfärben **************************************************
            If BAR_Global.UPB_WiN = True Then
                ' When BAR_Global.UPB_WiN is set, the bar keeps its themed look. Otherwise the
                ' theme is made transparent so that the global fore and back colours show.
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            ' With Step 1, each PerformStep advances the bar by one toward the reduced maximum,
            ' for example 7 steps for 1500 items.
            UPB.Step = 1
        End If
    End Sub

#End Region

#Region "Lade_ME()"
    Public Sub L_LESE_ME()

        ' Nothing happens unless nako_oz is True and H_ME has a value. The test reads Value, but
        ' the query below sends the lower-cased Text.
        If nako_oz = False Or H_ME.Value = "" Then Exit Sub

        Dim cmdGLME As New OdbcCommand
        cmdGLME.Parameters.Clear()

        Try
            cmdGLME.Connection = cnnPGMDBIBS
            ' ODBC binds ? placeholders by position, so the two Add calls must stay in the same
            ' order as FIRMA and ME in the SQL; the parameter names are not used for matching.
            cmdGLME.CommandText = "SELECT * FROM GLME WHERE FIRMA = ? AND ME = ?"

            cmdGLME.Parameters.Add("FIRMA", OdbcType.Char).Value = 0
            cmdGLME.Parameters.Add("ME", OdbcType.Char).Value = H_ME.Text.ToLower
            cmdGLME.CommandType = CommandType.Text
            daGLME.SelectCommand = cmdGLME
            ' Clearing first keeps rows from an earlier lookup out of the result, so Rows(0)
            ' belongs to this query.
            dtGLME.Clear()
            daGLME.Fill(dtGLME)

            ' When no GLME row exists, nako keeps its current value; the Finally block still
            ' disposes the command.
            If dtGLME.Rows.Count = 0 Then Exit Sub

            ' A blank KALK_NK sets nako to 3. A value of 0 or more is copied as is, for example 2
            ' gives 2. A negative value leaves nako unchanged.
            If GL.GLModule.iBSStr(dtGLME.Rows(0).Item("KALK_NK")).Trim = "" Then
                nako = 3
            ElseIf GL.GLModule.iBSInt(dtGLME.Rows(0).Item("KALK_NK")) >= 0 Then
                nako = GL.GLModule.iBSInt(dtGLME.Rows(0).Item("KALK_NK"))
            End If

        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, True)
        Finally
            ' Runs after a normal finish, after either Exit Sub inside the Try, and after a
            ' reported exception.
            If cmdGLME IsNot Nothing Then
                cmdGLME.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
