Option Explicit On

Imports WinApi = CYLARIA.ENTW.WinApi

Imports CYLARIA.ENTW.iBS.RPR
Imports CYLARIA.ENTW.iBS


Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinExplorerBarNavigation
Imports Infragistics.Win.UltraWinMenuButtons

Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_START()
        ' IndexOf finds "010" anywhere in VerboteneVarianten. On a match the user gets a
        ' one-button notice built in ASKText: T0..T5 hold the text lines and B0..B5 the buttons,
        ' with unused ones set to "", and BI "!" as the icon. The form then closes before any
        ' connection is opened.
        If BAR_Global.VerboteneVarianten.IndexOf("010") >= 0 Then
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "!")

            ' DollarStatus is set to 0 before every ASK call in this class.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Me.Close()
            Exit Sub
        End If

        KASOUT.START_INI()

        L_SCHRIST()

        BAR_Subs.PALAB(Me)

        ' StartMerker stays True until the end of L_START. Any Exit Sub in the later Try blocks
        ' returns with it still True.
        StartMerker = True

        ' A failed Open is only recorded as DollarStatus -999, and startup goes on. The following
        ' fills then fail inside their own Try blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch e As Exception ' Verbindungsaufbau nicht in Ordnung!
            BAR_Global.DollarStatus = -999
        End Try


        KAANZ.Hide()

        ' With KA_FIRMA "12" and Me_Text "Kosten", the title becomes "[12] · Kosten".
        Me.Text = "[" & BAR_Global.KA_FIRMA & "] · " & Me_Text
        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On a screen 600 pixels high, Panel1 is anchored left, top and right, so it no longer
        ' stretches with height, and the form is set to 550 high.
        If BAR_Global.SCREEN_VER < 700 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        ' The lookup loaders run before H_ME is bound, and H_ME shows and stores the same "ME"
        ' column.
        L_HOLE_VG()
        L_HOLE_HK()
        L_HOLE_ZO()
        L_HOLE_KA()

        Me.H_ME.DataSource = BAR_Subs.Lese_Mengeneinheiten
        Me.H_ME.DisplayMember = "ME"
        Me.H_ME.ValueMember = "ME"

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Dim DB_ERR As GL.Fehlermeldung

        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' The filter is concatenated as text, "FIRMA = -1". The adapter fills dtKASKOA with
            ' the table's columns and any rows that carry that FIRMA.
            cmdDB.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = " & "-1"

            cmdDB.CommandType = System.Data.CommandType.Text

            daKASKOA.SelectCommand = cmdDB

            dtKASKOA = New DataTable

            daKASKOA.Fill(dtKASKOA)

        Catch ex As Exception
            DB_ERR = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        Try
            ' The builder derives insert, update and delete from daKASKOA.SelectCommand, so the
            ' select must be set first. Passing True makes the parameters take the column names.
            cbKASKOA = New System.Data.Odbc.OdbcCommandBuilder(daKASKOA)
            daKASKOA.InsertCommand = cbKASKOA.GetInsertCommand(True)
            daKASKOA.UpdateCommand = cbKASKOA.GetUpdateCommand(True)
            daKASKOA.DeleteCommand = cbKASKOA.GetDeleteCommand(True)
        Catch ex As Exception
            DB_ERR = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        Dim cmdDB_KP As New System.Data.Odbc.OdbcCommand
        cmdDB_KP.Parameters.Clear()

        Try
            cmdDB_KP.Connection = cnnPGMKAIBS

            cmdDB_KP.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = " & "-1"

            cmdDB_KP.CommandType = System.Data.CommandType.Text

            daKASKOE.SelectCommand = cmdDB_KP

            dtKASKOE = New DataTable

            daKASKOE.Fill(dtKASKOE)

        Catch e As Exception 'Tabelle nicht auf DB2 !
            ' A failed KASKOE select is taken to mean the table is absent. L_KASKOE creates it and
            ' re-runs the same select on daKASKOE.
            L_KASKOE()
        End Try

        ' Errors here are reported and the form exits here, as for daKASKOA.
        Try
            cbKASKOE = New System.Data.Odbc.OdbcCommandBuilder(daKASKOE)
            daKASKOE.InsertCommand = cbKASKOE.GetInsertCommand(True)
            daKASKOE.UpdateCommand = cbKASKOE.GetUpdateCommand(True)
            daKASKOE.DeleteCommand = cbKASKOE.GetDeleteCommand(True)
        Catch ex As Exception
            DB_ERR = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        ' H_NUMMER starts at "1" for every opening of the form.
        Me.H_NUMMER.Value = "1"

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        ' Tooltips end up enabled only when TOOLTIP_EIN is True and tsm_TT is checked. When the
        ' global switch is off, the menu item is also unchecked.
        If BAR_Global.TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        L_ANZ()

        StartMerker = False
    End Sub

    ''' <summary>
    ''' The outcome depends on SCHRIST. "Bold" gives 8pt bold to every control in Me.Controls and
    ''' 9pt bold to H_NUMMER. Otherwise, a checked tsm_SCHRIST gives 8pt bold everywhere. Otherwise,
    ''' "Regular" gives 8pt regular, with H_NUMMER still bold. Any other value leaves the fonts
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            For Each ctrl As Windows.Forms.Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next

            Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Windows.Forms.Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next

        ElseIf BAR_Global.SCHRIST = "Regular" Then

            For Each ctrl As Windows.Forms.Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next

            Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' If CREATE TABLE fails, the error is reported and the method returns with no notice and no
    ''' refill. On success the user is told, and dtKASKOE is refilled. Any error from that refill is
    ''' swallowed.
    ''' </summary>
    Private Sub L_KASKOE()
        Dim CH_ERR As GL.Fehlermeldung

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' The composite primary key on FIRMA and NUMMER gives the command builder in L_START a
            ' key for its generated update and delete commands.
            cmdDB.CommandText = "CREATE TABLE KASKOE (" _
                                 & "FIRMA NUMBER (3) NOT NULL" _
                                 & ", NUMMER CHAR(10) NOT NULL" _
                                 & ", BEBU_ZUF NUMBER (10)" _
                                 & ", BEBU_BGK NUMBER (10)" _
                                 & ", BEBU_AGK NUMBER (10)" _
                                 & ", BEBU_WUG NUMBER (10)" _
                                 & ", KOMMENTAR CHAR (255)" _
                                 & ",U_VERSION CHAR(1)" _
                                 & ",  CONSTRAINT KASKOEP1 PRIMARY KEY (FIRMA,NUMMER))"

            cmdDB.CommandType = System.Data.CommandType.Text

            cmdDB.ExecuteNonQuery()



        Catch ex As Exception
            CH_ERR = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        End Try

        BAR_Global.ASKText = ""
        GL.PutItemID(BAR_Global.ASKText, "T0", "Die Tabelle 'KASKOE' wurde neu angelegt!")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")

        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        ' BI "I" shows an information icon here, unlike the "!" used for the access notice.
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")

        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = " & "-1"

            cmdDB.CommandType = System.Data.CommandType.Text

            daKASKOE.SelectCommand = cmdDB
            dtKASKOE = New DataTable

            daKASKOE.Fill(dtKASKOE)

        Catch ex As Exception 'Tabelle nicht auf DB2 !

        End Try

    End Sub

    ''' <summary>
    ''' The notice appears only when the click leaves tsm_SW checked. In both cases the options
    ''' drop-down is reopened, so the menu stays open after the click.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Each mapped key focuses its button, clicks it and returns True, so the key is consumed.
    ''' Escape acts like F7. Ctrl+F and End have empty branches and fall through to the base
    ''' handling, as do all unmapped keys.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = (Keys.F1) Then           'Focus auf Button "F1"

            F1.Focus()
            F1.PerformClick()

            Return True

        ElseIf keyData = (Keys.F5) Then         'Focus auf Button "F5"

            F5.Focus()
            F5.PerformClick()

            Return True

        ElseIf keyData = (Keys.F6) Then         'Focus auf Button "F6"

            F6.Focus()
            F6.PerformClick()

            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then         'Focus auf Button "F7"

            F7.Focus()
            F7.PerformClick()

            Return True

        ElseIf keyData = (Keys.F8) Then         'Focus auf Button "F8"

            F8.Focus()
            F8.PerformClick()

            Return True

        ElseIf keyData = (Keys.F11) Then         'Focus auf Button "F11"

            F11.Focus()
            F11.PerformClick()

            Return True

        ElseIf keyData = (Keys.F12) Then         'Focus auf Button "F12"

            F12.Focus()
            F12.PerformClick()

            Return True

        ElseIf keyData = (Keys.End) Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        If (keyData = Keys.Enter) Then
            ' Only an Enter message whose LParam equals 20080415 becomes a Tab and is consumed.
            ' Any other Enter goes to the base handler.
            If CType(msg.LParam, Int32) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean 'Initialisierung der notwendigen Variablen u.ä.

        ' No initialisation is done, and the result is always True.
        Return True

    End Function

    ''' <summary>
    ''' A DBNull field gives "" from ToString and clears the combo to Nothing. Any other value goes
    ''' through CInt, which throws if the value cannot be converted.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then

            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))

        Else

            ue_UCBO.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long readers, an empty or zero field sets the editor to 0 rather than
    ''' Nothing. For example, DBNull gives 0 and 2.5 gives 2.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then

            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))

        Else

            ue_UNE.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' An empty or zero field clears the editor. CInt rounds to even, so a stored 2.5 shows as 2,
    ''' and values beyond Int32 throw.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then

            ue_UNE.Value = CInt(ue_dr(ue_FeldName))

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Same rules as DB2UNEInteger, using Long. A stored 0 or DBNull leaves the editor empty.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then

            ue_UNE.Value = CLng(ue_dr(ue_FeldName))

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' There is no zero test here, so a combo value of 0 is written as 0. Only Nothing falls back
    ''' to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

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
    ''' Nothing, "" and 0 all count as no value. For example, an editor at 0 with ue_DBNull False
    ''' and ue_Wert 5 writes 5, while with ue_DBNull True it writes DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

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

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl, but the write uses CInt. An editor value of 0.4 passes the test
        ' and is stored as CInt(0.4), which is 0.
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

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Here the test and the write both use CLng, so 0.4 becomes 0, fails the test and takes
        ' the DBNull or ue_Wert branch.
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
    ''' GL.iBSTranslateControl runs after L_START returns, whichever path L_START took, including
    ''' the early Close on denied access.
    ''' </summary>
    Private Sub KASKA010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

        GL.iBSTranslateControl(Me)

    End Sub

End Class
