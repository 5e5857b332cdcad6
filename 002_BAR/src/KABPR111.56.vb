' Stores and restores per-user values for three text boxes, and fills a list of users, all through
' the KAVOR table over the form's ODBC connection cnnPGMKAIBS. When a VOR box loses focus, it
' reads the row for program "PRVOR" and the current AppVar.BENUTZER, creates that row with six
' empty keys if it is absent, writes its own key into the DRVOR column and saves through an
' adapter whose insert and update commands come from an OdbcCommandBuilder. All column menu items
' show the same prompt through ASKText and ASK and then click F3. L_AKTIVE_USER lists the users
' that have a "BARSTART" row. The adapter daKAVOR and the table dtKAVOR are shared by these
' methods, so each one sets its own select command before filling.
Imports System.Data.Odbc
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

''' <summary>
''' Saves the text of tst_VOR1 under key VOR_1 of the current user's PRVOR row every time the box
''' loses focus, even when the text has not changed.
''' </summary>
Private Sub tst_VOR1_LostFocus(sender As Object, e As EventArgs) Handles tst_VOR1.LostFocus
    Dim myCommand = New OdbcCommand()
    Dim objCB As OdbcCommandBuilder = Nothing
    myCommand.Parameters.Clear()

    Try
        ' The connection belongs to the form and is not closed here; only the command and the
        ' builder are disposed in Finally.
        myCommand.Connection = cnnPGMKAIBS
        myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PRVOR"
        myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        myCommand.CommandType = CommandType.Text

        ' The select command has to be replaced before Fill because L_AKTIVE_USER and the other
        ' handlers point the shared adapter at their own command, and they dispose that command
        ' when they finish.
        daKAVOR.SelectCommand = myCommand
        ' Clearing first drops rows left by another query, such as the BARSTART rows loaded by
        ' L_AKTIVE_USER, so row 0 below can only be a PRVOR row of this user.
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        ' The builder derives INSERT, UPDATE and DELETE statements from the SELECT * of the select
        ' command, which requires key or unique column information in the result; True names the
        ' parameters after the columns.
        objCB = New OdbcCommandBuilder(daKAVOR)
        daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
        daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
        daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)
        Dim DRVOR As String = ""
        Dim drowKAVOR As DataRow = Nothing
        ' Fill returns the number of rows it added or refreshed, so zero means no PRVOR row exists
        ' for this user and the row is created here.
        If daKAVOR.Fill(dtKAVOR) = 0 Then
            'INSERT
            drowKAVOR = dtKAVOR.NewRow
            ' A new row starts with all six keys present and empty, so later reads of any VOR or
            ' VOR_TX key find an entry.
            PutItemID(DRVOR, "VOR_1", "")
            PutItemID(DRVOR, "VOR_2", "")
            PutItemID(DRVOR, "VOR_3", "")
            PutItemID(DRVOR, "VOR_1_TX", "")
            PutItemID(DRVOR, "VOR_2_TX", "")
            PutItemID(DRVOR, "VOR_3_TX", "")
            drowKAVOR.Item("DRVOR") = DRVOR
            drowKAVOR.Item("PROGRAMM") = "PRVOR"
            drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            dtKAVOR.Rows.Add(drowKAVOR)
            ' This first Update inserts the empty row and leaves it unchanged, so the assignments
            ' below mark it modified again and the second Update sends an UPDATE for the same row;
            ' a first save therefore writes to the database twice.
            daKAVOR.Update(dtKAVOR)
        Else
            ' For an existing record only row 0 is used, and DRVOR is taken as stored so that keys
            ' written by the other two handlers survive when this handler rewrites its own key.
            DRVOR = dtKAVOR.Rows.Item(0).Item("DRVOR")
            drowKAVOR = dtKAVOR.Rows.Item(0)
        End If

        ' Only VOR_1 changes; for example, a stored DRVOR holding VOR_2 = "X" keeps "X" while
        ' VOR_1 takes the box text.
        PutItemID(DRVOR, "VOR_1", tst_VOR1.Text)
        drowKAVOR.Item("DRVOR") = DRVOR
        ' PROGRAMM and BENUTZER are written with the same values the row was selected by, so the
        ' identifying columns never change.
        drowKAVOR.Item("PROGRAMM") = "PRVOR"
        drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
        ' Any failure before this point ends the save with a message, and the box keeps the
        ' typed text.
        daKAVOR.Update(dtKAVOR)
    Catch ex As Exception
        ' Any exception from the query, the builder or either Update goes to Fehlermeldung with
        ' the current stack trace; nothing is rethrown, so the focus change goes on normally.
        Dim myFM As New Fehlermeldung(New StackTrace, ex, False, "")
    Finally
        ' Runs after the Catch as well, so the builder and the command are disposed on success and
        ' on failure alike.
        If Not objCB Is Nothing Then
            objCB.Dispose()
        End If
        If Not myCommand Is Nothing Then
            myCommand.Dispose()
        End If
    End Try

End Sub
''' <summary>
''' Same flow as tst_VOR1_LostFocus, but writes the text of tst_VOR2 under key VOR_2.
''' </summary>
Private Sub tst_VOR2_LostFocus(sender As Object, e As EventArgs) Handles tst_VOR2.LostFocus
    Dim myCommand = New OdbcCommand()
    Dim objCB As OdbcCommandBuilder = Nothing
    myCommand.Parameters.Clear()

    Try
        myCommand.Connection = cnnPGMKAIBS
        myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PRVOR"
        myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        myCommand.CommandType = CommandType.Text

        daKAVOR.SelectCommand = myCommand
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        objCB = New OdbcCommandBuilder(daKAVOR)
        daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
        daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
        daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)
        Dim DRVOR As String = ""
        Dim drowKAVOR As DataRow = Nothing
        If daKAVOR.Fill(dtKAVOR) = 0 Then
            'INSERT
            drowKAVOR = dtKAVOR.NewRow
            PutItemID(DRVOR, "VOR_1", "")
            PutItemID(DRVOR, "VOR_2", "")
            PutItemID(DRVOR, "VOR_3", "")
            PutItemID(DRVOR, "VOR_1_TX", "")
            PutItemID(DRVOR, "VOR_2_TX", "")
            PutItemID(DRVOR, "VOR_3_TX", "")
            drowKAVOR.Item("DRVOR") = DRVOR
            drowKAVOR.Item("PROGRAMM") = "PRVOR"
            drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            dtKAVOR.Rows.Add(drowKAVOR)
            daKAVOR.Update(dtKAVOR)
        Else
            DRVOR = dtKAVOR.Rows.Item(0).Item("DRVOR")
            drowKAVOR = dtKAVOR.Rows.Item(0)
        End If

        ' The existing VOR_1 and VOR_3 values in DRVOR are kept; only VOR_2 is replaced.
        PutItemID(DRVOR, "VOR_2", tst_VOR2.Text)
        drowKAVOR.Item("DRVOR") = DRVOR
        drowKAVOR.Item("PROGRAMM") = "PRVOR"
        drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
        daKAVOR.Update(dtKAVOR)
    Catch ex As Exception
        Dim myFM As New Fehlermeldung(New StackTrace, ex, False, "")
    Finally
        If Not objCB Is Nothing Then
            objCB.Dispose()
        End If
        If Not myCommand Is Nothing Then
            myCommand.Dispose()
        End If
    End Try
End Sub

''' <summary>
''' Same flow again for tst_VOR3 and key VOR_3; a change to the shared steps has to be made in all
''' three handlers.
''' </summary>
Private Sub tst_VOR3_LostFocus(sender As Object, e As EventArgs) Handles tst_VOR3.LostFocus
    Dim myCommand = New OdbcCommand()
    Dim objCB As OdbcCommandBuilder = Nothing
    myCommand.Parameters.Clear()

    Try
        myCommand.Connection = cnnPGMKAIBS
        myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PRVOR"
        myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        myCommand.CommandType = CommandType.Text

        daKAVOR.SelectCommand = myCommand
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        objCB = New OdbcCommandBuilder(daKAVOR)
        daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
        daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
        daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)
        Dim DRVOR As String = ""
        Dim drowKAVOR As DataRow = Nothing
        If daKAVOR.Fill(dtKAVOR) = 0 Then
            'INSERT
            drowKAVOR = dtKAVOR.NewRow
            PutItemID(DRVOR, "VOR_1", "")
            PutItemID(DRVOR, "VOR_2", "")
            PutItemID(DRVOR, "VOR_3", "")
            PutItemID(DRVOR, "VOR_1_TX", "")
            PutItemID(DRVOR, "VOR_2_TX", "")
            PutItemID(DRVOR, "VOR_3_TX", "")
            drowKAVOR.Item("DRVOR") = DRVOR
            drowKAVOR.Item("PROGRAMM") = "PRVOR"
            drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            dtKAVOR.Rows.Add(drowKAVOR)
            daKAVOR.Update(dtKAVOR)
        Else
            DRVOR = dtKAVOR.Rows.Item(0).Item("DRVOR")
            drowKAVOR = dtKAVOR.Rows.Item(0)
        End If

        ' The existing VOR_1 and VOR_2 values are kept; only VOR_3 takes the box text.
        PutItemID(DRVOR, "VOR_3", tst_VOR3.Text)
        drowKAVOR.Item("DRVOR") = DRVOR
        drowKAVOR.Item("PROGRAMM") = "PRVOR"
        drowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
        daKAVOR.Update(dtKAVOR)
    Catch ex As Exception
        Dim myFM As New Fehlermeldung(New StackTrace, ex, False, "")
    Finally
        If Not objCB Is Nothing Then
            objCB.Dispose()
        End If
        If Not myCommand Is Nothing Then
            myCommand.Dispose()
        End If
    End Try
End Sub

''' <summary>
''' Shows a one-button prompt telling the user to also switch the column on or off with a
''' right-click in the column header, then clicks F3.
''' </summary>
Private Sub tsm_STATUS_Click(sender As Object, e As EventArgs) Handles tsm_STATUS.Click

    ' ASKText starts from empty so the prompt holds only the keys set here: text lines T0 to T5,
    ' buttons B0 to B5, and BI.
    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    ' DollarStatus is reset to 0 and ASKText is complete before ASK is called, so both must be
    ' assigned before the call.
    DollarStatus = 0
    ASK()

    ' PerformClick raises the Click event of F3 after ASK returns, running its handler as if the
    ' user had clicked it.
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_KUBEZ2_Click(sender As Object, e As EventArgs) Handles tsm_KUBEZ2.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_KUBEZ3_Click(sender As Object, e As EventArgs) Handles tsm_KUBEZ3.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_BAUHERR_Click(sender As Object, e As EventArgs) Handles tsm_BAUHERR.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_PLANER_Click(sender As Object, e As EventArgs) Handles tsm_PLANER.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_KALKULATOR_Click(sender As Object, e As EventArgs) Handles tsm_KALKULATOR.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_KALKULIERT_Click(sender As Object, e As EventArgs) Handles tsm_KALKULIERT.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_SUBMISSION_Click(sender As Object, e As EventArgs) Handles tsm_SUBMISSION.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_UHRZEIT_Click(sender As Object, e As EventArgs) Handles tsm_UHRZEIT.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_KOSTENSTELLE_Click(sender As Object, e As EventArgs) Handles tsm_KOSTENSTELLE.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_DAT_ANL_Click(sender As Object, e As EventArgs) Handles tsm_DAT_ANL.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub
''' <summary>
''' Identical to tsm_STATUS_Click: same prompt, then the F3 click.
''' </summary>
Private Sub tsm_GRUPPE_Click(sender As Object, e As EventArgs) Handles tsm_GRUPPE.Click

    ASKText = ""
    PutItemID(ASKText, "T0", "Aktivieren|Deaktivieren Sie bitte zusätzlich dieses Feld über:")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", "Rechtsklick im Spaltenkopf, dann Spalten ein-ausblenden.")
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
    F3.PerformClick()

End Sub

''' <summary>
''' Wired to the Click event of tsm_I, not to an item named tsm_HILFE; all it does is refresh the
''' user list.
''' </summary>
Private Sub tsm_HILFE_Click(sender As Object, e As EventArgs) Handles tsm_I.Click
    L_AKTIVE_USER()
End Sub
''' <summary>
''' Fills DD_AKTIV with the BENUTZER value of each KAVOR row whose PROGRAMM is "BARSTART", and shows
''' the first of them.
''' </summary>
Private Sub L_AKTIVE_USER()
    Dim aktive_user As String = ""
    Dim myCommand = New OdbcCommand()
    myCommand.Parameters.Clear()

    Try
        myCommand.Connection = cnnPGMKAIBS
        ' The sort happens in the database on the untrimmed values, so the list order and the
        ' preselected entry follow that sort.
        myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
        myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
        myCommand.CommandType = CommandType.Text

        daKAVOR.SelectCommand = myCommand
        ' Clearing first removes any PRVOR row that the VOR handlers left in the shared table.
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        ' With no rows, DD_AKTIV is left as it was, old items included.
        If dtKAVOR.Rows.Count > 0 Then
            DD_AKTIV.Items.Clear()
            For Each drowKAVOR As DataRow In dtKAVOR.Rows
                ' Only the first row sets aktive_user; for example, rows "AB" and "CD " give the
                ' items "AB" and "CD" and the text "AB". A user with two rows is added twice.
                If aktive_user = "" Then
                    aktive_user = iBSStr(drowKAVOR.Item("BENUTZER")).Trim
                End If
                DD_AKTIV.Items.Add(iBSStr(drowKAVOR.Item("BENUTZER")).Trim)
            Next
            ' Sets the shown text to the first user rather than choosing an item by index.
            DD_AKTIV.Text = aktive_user
        End If

    Catch ex As Exception
        ' On an error the list keeps whatever items were added before the failure.
        Dim myFM As New Fehlermeldung(New StackTrace, ex, False, "")
    Finally
        ' Only the command is disposed; this method never writes, so it creates no command
        ' builder.
        If Not myCommand Is Nothing Then
            myCommand.Dispose()
        End If
    End Try
End Sub

End Class
