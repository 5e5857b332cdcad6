Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports GL

Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Locale Variablen"

    Dim Me_Text As String = "[-] · Stammdatennummernaufbau [28.02.2018]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim StartMerker As Boolean = True
#End Region

#Region "Vorgaben"

    ''' <summary>
    ''' Saves the whole setup into the shared KAVOR row for PROGRAMM "STAUF" and BENUTZER "ALLE".
    ''' That one row serves every user, so the last dialog to close wins.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim Command As New Odbc.OdbcCommand
        Command.Parameters.Clear()
        Try
            Command.Connection = cnnPGMKAIBS
            ' The two key values below must match the ones written back further down, or the
            ' update would move the row to a different key.
            Command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "STAUF"
            Command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            Command.CommandType = CommandType.Text

            daKAVOR.SelectCommand = Command
            ' Cleared before Fill so that repeated calls leave only the current row in the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives INSERT, UPDATE and DELETE from the SELECT above. This
            ' only works if KAVOR has a primary key or unique column among the selected columns.
            Dim objCB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)

            Dim z As String = ""
            ' If no row exists yet, Rows(0) throws, and a NULL in DRVOR fails the String
            ' assignment. Both land in the Catch, so nothing is saved.
            z = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' All twenty digit counts are stored as entries inside the single DRVOR text, each
                ' under its own key, not in separate columns.
                PutItemID(z, "TL_ST5", tl_st5.Value)
                PutItemID(z, "TL_ST4", tl_st4.Value)
                PutItemID(z, "TL_ST3", tl_st3.Value)
                PutItemID(z, "TL_ST2", tl_st2.Value)
                PutItemID(z, "TL_ST1", tl_st1.Value)

                PutItemID(z, "MA_ST5", ma_st5.Value)
                PutItemID(z, "MA_ST4", ma_st4.Value)
                PutItemID(z, "MA_ST3", ma_st3.Value)
                PutItemID(z, "MA_ST2", ma_st2.Value)
                PutItemID(z, "MA_ST1", ma_st1.Value)

                PutItemID(z, "GE_ST5", ge_st5.Value)
                PutItemID(z, "GE_ST4", ge_st4.Value)
                PutItemID(z, "GE_ST3", ge_st3.Value)
                PutItemID(z, "GE_ST2", ge_st2.Value)
                PutItemID(z, "GE_ST1", ge_st1.Value)

                PutItemID(z, "LO_ST5", lo_st5.Value)
                PutItemID(z, "LO_ST4", lo_st4.Value)
                PutItemID(z, "LO_ST3", lo_st3.Value)
                PutItemID(z, "LO_ST2", lo_st2.Value)
                PutItemID(z, "LO_ST1", lo_st1.Value)

                'Fensterposition auch in die Vorgaben speichern
                PutItemID(z, "X_POS", Me.Location.X)
                PutItemID(z, "Y_POS", Me.Location.Y)
                'Checkboxen
                If CB_TL.Checked Then
                    ' Grouping flags are stored as the text "T" or "F", not as a boolean.
                    PutItemID(z, "TL_GRU", "T")
                Else
                    PutItemID(z, "TL_GRU", "F")
                End If
                If CB_MA.Checked Then
                    PutItemID(z, "MA_GRU", "T")
                Else
                    PutItemID(z, "MA_GRU", "F")
                End If
                If CB_GE.Checked Then
                    PutItemID(z, "GE_GRU", "T")
                Else
                    PutItemID(z, "GE_GRU", "F")
                End If
                If CB_LO.Checked Then
                    PutItemID(z, "LO_GRU", "T")
                Else
                    PutItemID(z, "LO_GRU", "F")
                End If

                ' The row itself is changed only here, so an exception inside PutItemID leaves the
                ' row untouched.
                .Item("DRVOR") = z
                .Item("PROGRAMM") = "STAUF"
                .Item("BENUTZER") = "ALLE"
            End With

            ' Update sends only rows whose state changed, so this is one UPDATE for the loaded
            ' row.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The error is reported and swallowed. F7_Click still closes the form afterwards, so
            ' the user sees the message but the dialog does not stay open.
            Dim st As New StackTrace(New StackFrame(True))
            Dim Fehler As New Fehlermeldung(st, ex, False)
        End Try


    End Sub

#End Region

#Region "FormEvents"

    Private Sub KASSM025_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Setup runs before translation so that controls filled by L_START are translated too.
        L_START()

        Call iBSTranslateControl(Me)
    End Sub

    Private Sub KASSM025_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Bei verbotenem PGM nichts freigeben
        If BAR_Global.VerboteneVarianten.IndexOf("025") >= 0 Then
        Else
            'Buttons loslassen
            F7.BackColor = F7Farbe
            ' Refresh and the short sleep let the pressed colour be painted before it is reset.
            Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H


            ' The connections are closed here, so anything that saves must run before Close.
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        '//muß als Letztes kommen, da value first = true gesetzt wird.
        If Me.Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                Dim M As iBSMENU
                M = AppVar.MENU
                ' Only a non-modal form is reported back to the menu as ended.
                M.PGMEnde(Me.Name)
            End If
        End If
    End Sub

    Private Sub KASSM025_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' StartMerker stays True for the whole of Load and is cleared only once the form is
        ' visible.
        StartMerker = False
        ' The first field of the chain gets the focus on opening.
        tl_st5.Focus()
    End Sub

#End Region

#Region "Tastenreaktionen"

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Function Überschreibt die Funkion ProcessDialogKey

        'Abfangen in der Combo
        If keyData = Keys.Control Then
        Else
            ' Escape does the same as F7: it saves the setup and closes the dialog.
            If keyData = Keys.F7 Or keyData = Keys.Escape Then
                F7.Focus()
                F7.PerformClick()

                ' Returning True consumes the key, so the base class never sees F7, F8 or Escape.
                Return True

            ElseIf keyData = Keys.F8 Then
                F8.Focus()
                F8.PerformClick()

                Return True

            ElseIf keyData = Keys.End Then
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' Enter is turned into Tab only when the message carries exactly this LParam value. Every
        ' other Enter goes on to the base class and to the fields' KeyDown handlers.
        If (keyData = Keys.Enter) Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Buttons"

    ' F7 ENDE
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click

        ' The button flashes for 200 ms as visible feedback before the save starts.
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Refresh()

        ' Saving must come before Close, because FormClosed closes the connection this uses.
        L_SETZE_VG()

        Call Me.Close()

    End Sub

#End Region

#Region "Feldereingaben"

    Private Sub tl_st5_Enter(sender As Object, e As System.EventArgs) Handles tl_st5.Enter
        ' Every field follows the same pattern: highlight colours and a status hint on Enter, and
        ' display colours plus L_RECHNEN on Leave.
        tl_st5.Appearance.ForeColor = FARBE_AKT_V
        tl_st5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 5.")
    End Sub

    Private Sub tl_st5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tl_st5.KeyDown
        ' Up and Down walk a single chain through the fields: tl_st5 down to tl_st1, then ma_st5
        ' to ma_st1, then ge_st5 onwards. At the top of the chain Up keeps the focus on tl_st5.
        Select Case e.KeyValue
            Case Keys.Up
                tl_st5.Focus()
            Case Keys.Down
                tl_st4.Focus()
            Case Keys.Right
            ' The empty cases leave these keys to the control's default handling.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Enter moves on exactly like Down.
            Case Keys.Enter
                tl_st4.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub tl_st5_Leave(sender As Object, e As System.EventArgs) Handles tl_st5.Leave
        tl_st5.Appearance.ForeColor = FARBE_ANZ_V
        tl_st5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' L_RECHNEN runs on every Leave, so derived values follow each field as it is left, not
        ' only on save.
        L_RECHNEN()
    End Sub

    Private Sub tl_st4_Enter(sender As Object, e As System.EventArgs) Handles tl_st4.Enter
        tl_st4.Appearance.ForeColor = FARBE_AKT_V
        tl_st4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 4.")
    End Sub

    Private Sub tl_st4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tl_st4.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                tl_st5.Focus()
            Case Keys.Down
                tl_st3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                tl_st3.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub tl_st4_Leave(sender As Object, e As System.EventArgs) Handles tl_st4.Leave
        tl_st4.Appearance.ForeColor = FARBE_ANZ_V
        tl_st4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub tl_st3_Enter(sender As Object, e As System.EventArgs) Handles tl_st3.Enter
        tl_st3.Appearance.ForeColor = FARBE_AKT_V
        tl_st3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 3.")
    End Sub

    Private Sub tl_st3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tl_st3.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                tl_st4.Focus()
            Case Keys.Down
                tl_st2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                tl_st2.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub tl_st3_Leave(sender As Object, e As System.EventArgs) Handles tl_st3.Leave
        tl_st3.Appearance.ForeColor = FARBE_ANZ_V
        tl_st3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub tl_st2_Enter(sender As Object, e As System.EventArgs) Handles tl_st2.Enter
        tl_st2.Appearance.ForeColor = FARBE_AKT_V
        tl_st2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 2.")
    End Sub

    Private Sub tl_st2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tl_st2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                tl_st3.Focus()
            Case Keys.Down
                tl_st1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                tl_st1.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub tl_st2_Leave(sender As Object, e As System.EventArgs) Handles tl_st2.Leave
        tl_st2.Appearance.ForeColor = FARBE_ANZ_V
        tl_st2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub tl_st1_Enter(sender As Object, e As System.EventArgs) Handles tl_st1.Enter
        tl_st1.Appearance.ForeColor = FARBE_AKT_V
        tl_st1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 1.")
    End Sub

    Private Sub tl_st1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tl_st1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                tl_st2.Focus()
            Case Keys.Down
                ' Down from the last tl level crosses into the first ma level.
                ma_st5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ma_st5.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub tl_st1_Leave(sender As Object, e As System.EventArgs) Handles tl_st1.Leave
        tl_st1.Appearance.ForeColor = FARBE_ANZ_V
        tl_st1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
        ' Grouping is only kept while level 1 has no digits. Any digit count above 0 here clears
        ' the tl grouping flag.
        If tl_st1.Value > 0 Then CB_TL.Checked = False
    End Sub

    Private Sub ma_st5_Enter(sender As Object, e As System.EventArgs) Handles ma_st5.Enter
        ma_st5.Appearance.ForeColor = FARBE_AKT_V
        ma_st5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 5.")
    End Sub

    Private Sub ma_st5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ma_st5.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up from the first ma level goes back to the last tl level.
                tl_st1.Focus()
            Case Keys.Down
                ma_st4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ma_st4.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ma_st5_Leave(sender As Object, e As System.EventArgs) Handles ma_st5.Leave
        ma_st5.Appearance.ForeColor = FARBE_ANZ_V
        ma_st5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub ma_st4_Enter(sender As Object, e As System.EventArgs) Handles ma_st4.Enter
        ma_st4.Appearance.ForeColor = FARBE_AKT_V
        ma_st4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 4.")
    End Sub

    Private Sub ma_st4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ma_st4.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ma_st5.Focus()
            Case Keys.Down
                ma_st3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ma_st3.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ma_st4_Leave(sender As Object, e As System.EventArgs) Handles ma_st4.Leave
        ma_st4.Appearance.ForeColor = FARBE_ANZ_V
        ma_st4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub ma_st3_Enter(sender As Object, e As System.EventArgs) Handles ma_st3.Enter
        ma_st3.Appearance.ForeColor = FARBE_AKT_V
        ma_st3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 3.")
    End Sub

    Private Sub ma_st3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ma_st3.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ma_st4.Focus()
            Case Keys.Down
                ma_st2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ma_st2.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ma_st3_Leave(sender As Object, e As System.EventArgs) Handles ma_st3.Leave
        ma_st3.Appearance.ForeColor = FARBE_ANZ_V
        ma_st3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub ma_st2_Enter(sender As Object, e As System.EventArgs) Handles ma_st2.Enter
        ma_st2.Appearance.ForeColor = FARBE_AKT_V
        ma_st2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 2.")
    End Sub

    Private Sub ma_st2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ma_st2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ma_st3.Focus()
            Case Keys.Down
                ma_st1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ma_st1.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ma_st2_Leave(sender As Object, e As System.EventArgs) Handles ma_st2.Leave
        ma_st2.Appearance.ForeColor = FARBE_ANZ_V
        ma_st2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub ma_st1_Enter(sender As Object, e As System.EventArgs) Handles ma_st1.Enter
        ma_st1.Appearance.ForeColor = FARBE_AKT_V
        ma_st1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 1.")
    End Sub

    Private Sub ma_st1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ma_st1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ma_st2.Focus()
            Case Keys.Down
                ' Down from the last ma level crosses into the first ge level.
                ge_st5.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ge_st5.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ma_st1_Leave(sender As Object, e As System.EventArgs) Handles ma_st1.Leave
        ma_st1.Appearance.ForeColor = FARBE_ANZ_V
        ma_st1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
        ' Same rule as for tl: a level 1 above 0 clears the ma grouping flag.
        If ma_st1.Value > 0 Then CB_MA.Checked = False
    End Sub

    Private Sub ge_st5_Enter(sender As Object, e As System.EventArgs) Handles ge_st5.Enter
        ge_st5.Appearance.ForeColor = FARBE_AKT_V
        ge_st5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 5.")
    End Sub

    Private Sub ge_st5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ge_st5.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up from the first ge level goes back to the last ma level.
                ma_st1.Focus()
            Case Keys.Down
                ge_st4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ge_st4.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ge_st5_Leave(sender As Object, e As System.EventArgs) Handles ge_st5.Leave
        ge_st5.Appearance.ForeColor = FARBE_ANZ_V
        ge_st5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub ge_st4_Enter(sender As Object, e As System.EventArgs) Handles ge_st4.Enter
        ge_st4.Appearance.ForeColor = FARBE_AKT_V
        ge_st4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 4.")
    End Sub

    Private Sub ge_st4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ge_st4.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ge_st5.Focus()
            Case Keys.Down
                ge_st3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ge_st3.Focus()
            Case Keys.Tab
            Case Keys.End
        End Select
    End Sub

    Private Sub ge_st4_Leave(sender As Object, e As System.EventArgs) Handles ge_st4.Leave
        ge_st4.Appearance.ForeColor = FARBE_ANZ_V
        ge_st4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

#End Region

End Class
