' Prepares a form that works on cost-type rows (KABKOA) of one firm and project, plus four further
' tables whose ODBC adapters get generated insert, update and delete commands. The Load handler
' calls L_START, which opens two ODBC connections, applies fonts and layout, runs the L_HOLE_*
' loaders, fills the KABPOS, KABTL, KABEKT and KABPRZ tables and builds their command builders,
' then sets up tooltips and the list. Connections, adapters, tables and builders are form fields
' filled here and shared with the rest of the class. The DB2* and *2DB helpers copy values between
' DataRow fields and editor controls, treating empty and zero as "no value". Key overrides route
' function keys to the buttons of the same name.
Imports System.Math
Imports System.Data.Odbc
Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs once from the Load handler. The order matters: fonts are set before PALAB, connections
    ''' are opened before any loader queries, and PART is bound only after the loaders ran. A
    ''' failure in one of the four table blocks below exits the whole method, which skips the
    ''' remaining tables, the tooltip setup, L_OZ_LIST and the focus call.
    ''' </summary>
    Public Sub L_START()

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        StartMerker = True
        ' A failed connection open is not reported here. It only sets DollarStatus to -999 and
        ' startup continues, so later queries on these connections fall into their own catch
        ' blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' On short screens the form height becomes SCREEN_VER - 50 (900 gives 850). Panel1 is then
        ' anchored left, top and right, so it still stretches sideways but keeps its height.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' "AUS" only hides the progress bar, so the maximum of 0 is ignored.
        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()
        ' L_HOLE_KA fills the grid with group "A" cost types. L_HOLE_KALL then loads every group
        ' for the same firm and project into dtKABKOA_ALLE.
        L_HOLE_KA()
        L_HOLE_KALL()

        L_HOLE_BA()

        ' dtKABPOA has to be filled before this binding, which reads its KEY and BEZEICHNUNG
        ' columns.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"
        PROJEKT_REF = PROJEKT_NR

        ' This block and the three after it follow one pattern. They fill a new DataTable through
        ' the adapter with a FIRMA = -1 filter, so the table gets the column layout and only rows
        ' whose FIRMA is -1. Then an OdbcCommandBuilder is created from that select.
        Dim cmdTmp As New OdbcCommand

        cmdTmp.Parameters.Clear()

        Try
            cmdTmp.Connection = cnnPGMKAIBS

            cmdTmp.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            cmdTmp.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdTmp

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Try
            ' The builder derives its commands from the adapter's SelectCommand, so it must run
            ' after the select is assigned. Passing True makes the parameter names follow the
            ' column names. Update and delete generation needs a primary key or unique column in
            ' the select; otherwise an exception is raised and L_START exits.
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"

            cmd.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmd

            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Dim cmdEKT As New OdbcCommand

        cmdEKT.Parameters.Clear()

        Try
            cmdEKT.Connection = cnnPGMKAIBS

            cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"

            cmdEKT.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmdEKT

            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Dim cmdPRZ As New OdbcCommand

        cmdPRZ.Parameters.Clear()

        Try
            cmdPRZ.Connection = cnnPGMKAIBS

            cmdPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"

            cmdPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try

        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
        End Try


        ' The tooltip ends up enabled only when TOOLTIP_EIN is set and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        L_OZ_LIST()

        ' Only a positive ABGABESUMME is copied into UMBE. Zero or negative leaves UMBE unchanged.
        If ABGABESUMME > 0 Then
            UMBE.Value = ABGABESUMME
        End If


        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Only direct children of the form get the new font, not controls nested inside panels.
    ''' SCHRIST "Bold" always wins. Otherwise a checked tsm_SCHRIST also gives bold, and "Regular"
    ''' gives regular size 8 while A_PROJEKT stays bold at size 8. Any other SCHRIST value with the
    ''' menu unchecked changes nothing.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                Next
                A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
            ElseIf SCHRIST = "Regular" Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
                Next
                A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each handled key focuses and clicks the button with the same name and returns True, so the
    ''' key is consumed. Escape acts like F7. The comparison is exact, so a combination such as
    ''' Shift+F2 does not match. Control alone and End fall through to the base handling.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True

        ElseIf keyData = Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True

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

        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True

        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when the message's LParam equals this specific value. Every other
    ''' Enter press gets normal handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            If CType(msg.LParam, Integer) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    Private Function InitPGM() As Boolean


        Return True

    End Function

    ''' <summary>
    ''' A DBNull field yields "" from ToString and so clears the combo to Nothing. Anything else
    ''' goes through CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field sets the editor to 0, not
    ''' Nothing. For example, 2.5 is shown as 2.5 and DBNull is shown as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' A stored 0 is shown as an empty editor (Nothing). CInt rounds half to even, so a stored 2.5
    ''' shows as 2.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else

            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same rule as the Integer variant with CLng: empty or zero gives Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else

            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the editor helpers, a combo value of 0 is written as 0. Only Nothing counts as
    ''' missing, and then ue_DBNull picks DBNull or the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Nothing, an empty string and zero all count as missing. For example, 0 is written as DBNull
    ''' when ue_DBNull is True, or as ue_Wert otherwise.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl before CInt is applied. So 0.3 passes the test and is stored as
    ''' CInt(0.3) = 0, not replaced by DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Here the zero test already uses CLng. So 0.3 becomes 0 and is treated as missing, which
    ''' differs from the Integer variant.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so it sees the caption and controls set there. It also runs
    ''' when L_START exits early.
    ''' </summary>
    Private Sub KABUM218_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)


    End Sub
    ''' <summary>
    ''' Any ART other than "AUS" shows the bar. Value is reset to 0 before Maximum is changed.
    ''' UPB_WiN chooses the themed fill; otherwise the custom UPB_FARBE colours are used with alpha.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Width = 250
            UPB.Show()
            UPB.Maximum = V_MAX
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If


    End Sub

    ''' <summary>
    ''' Loads all KABKOA rows for the firm and project, sorted by group and number. ODBC binds "?"
    ''' markers by position, so the parameters must be added in the same order as they appear in the
    ''' SQL.
    ''' </summary>
    Private Sub L_HOLE_KALL()

        Dim cmdTmp As New OdbcCommand

        cmdTmp.Parameters.Clear()

        Try

            cmdTmp.Connection = cnnPGMKAIBS

            cmdTmp.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ?" & _
                                 " ORDER BY GRUPPE ASC, NUMMER ASC"

            cmdTmp.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdTmp.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            cmdTmp.CommandType = CommandType.Text

            daKABKOA_ALLE.SelectCommand = cmdTmp

            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)

            ' KABKOA_I is the last row index: 3 rows give 2, and no rows give -1. After an error
            ' it keeps its earlier value.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

        Finally
            If Not cmdTmp Is Nothing Then
                cmdTmp.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Clears the grid and its value lists first, then loads group "A" cost types whose KA_SUM is
    ''' null. When none are found, a message is shown and the grid stays unbound.
    ''' </summary>
    Private Sub L_HOLE_KA()

        KAANZ.DataSource = Nothing
        KAANZ.DisplayLayout.ValueLists.Clear()

        Dim cmdKalkAnza As New OdbcCommand

        Try

            cmdKalkAnza.Parameters.Clear()
            cmdKalkAnza.Connection = cnnPGMKAIBS

            cmdKalkAnza.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?" & _
                                      " AND KA_SUM IS NULL" & _
                                      " ORDER BY NUMMER"

            cmdKalkAnza.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKalkAnza.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKalkAnza.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"

            cmdKalkAnza.CommandType = CommandType.Text

            daKABKOA_A.SelectCommand = cmdKalkAnza

            dtKABKOA_A = New DataTable
            daKABKOA_A.Fill(dtKABKOA_A)

            ' ASKText is built item by item: T0 holds the message, the remaining text slots are
            ' blank, and B0 is the only button. DollarStatus is reset to 0 before ASK is called.
            If dtKABKOA_A.Rows.Count = 0 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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

                ' Leaving here still runs the Finally block, which disposes the command. The extra
                ' columns below are not added in this case.
                Exit Sub

            End If

        Catch ex As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, ex, False)

            Exit Sub
        Finally
            If Not cmdKalkAnza Is Nothing Then
                cmdKalkAnza.Dispose()
            End If
        End Try

        HITS = dtKABKOA_A.Rows.Count

        ' These columns exist only in the DataTable, not in the database. They are added before
        ' binding so the grid shows them.
        dtKABKOA_A.Columns.Add("UMB", GetType(System.String))
        dtKABKOA_A.Columns.Add("UMP", GetType(System.String))
        dtKABKOA_A.Columns.Add("UMR", GetType(System.Boolean))

        Dim dr As System.Data.DataRow
        For i As Integer = 0 To HITS - 1
            dr = dtKABKOA_A.Rows(i)
            dr("UMB") = ""
            dr("UMP") = ""
            dr("UMR") = False
            ' NUMMER is trimmed so that trailing blanks do not prevent a match with rest_ka. At
            ' most the matching rows get UMR True.
            If dr("NUMMER").trim = rest_ka Then dr("UMR") = True
        Next

        Try
            KAANZ.Show()
            ' The grid is bound only after the extra columns and their defaults are in place, so
            ' it picks them up on binding.
            KAANZ.DataSource = dtKABKOA_A
        Catch EX As Exception

            Dim stacktrace = New StackTrace()
            Dim ffehler = New GL.Fehlermeldung(stacktrace, EX, False)

        End Try

    End Sub

End Class
