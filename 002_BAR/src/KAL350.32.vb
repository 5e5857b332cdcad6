' Loads and saves sixteen text settings for this form. All of them live in the DRVOR column of one
' KAVOR row, keyed by the form's Name and the user value "ALLE". L_HOLE_BD reads that row,
' creating it with fixed defaults when none exists, and copies each value into an input box of the
' tsm_BD menu and into the caption of the matching menu item. When one of those boxes loses focus,
' its handler refreshes that caption and calls L_SETZE_BD, which re-reads the row and writes every
' box's current value back. L_HOLE_BD has to run first, because L_SETZE_BD only updates a row that
' already exists.
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the settings row into dtKAVOR, inserting a default row when the query returns none,
    ''' then fills the sixteen input boxes and captions from DRVOR. Any exception stops the
    ''' remaining steps and is passed with the current stack trace to Fehlermeldung, so boxes after
    ''' the failing step keep whatever text they had before.
    ''' </summary>
    Private Sub L_HOLE_BD()
        Dim cmdDatensatz As New Odbc.OdbcCommand
        cmdDatensatz.Parameters.Clear()
        Try
            cmdDatensatz.Connection = cnnPGMKAIBS
            ' The two ? placeholders are positional ODBC parameters, so the Add calls below must
            ' stay in this order: PROGRAMM first, then BENUTZER.
            cmdDatensatz.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDatensatz.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDatensatz.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDatensatz.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDatensatz
            ' Clearing first keeps rows from an earlier Fill out of the table, so Rows(0) further
            ' down is the row just read.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives INSERT, UPDATE and DELETE statements from the SELECT above, and
            ' daKAVOR.Update needs them to write rows back. Passing True names the generated
            ' parameters after the columns.
            Dim cmb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' A row is created only when none matches. Its DRVOR text is built by one PutItemID
            ' call per setting, and Update sends the added row as an INSERT right away, so later
            ' calls to L_SETZE_BD find a row to change.
            If dtKAVOR.Rows.Count = 0 Then
                Dim Zeile As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "BA_NR_PK", "110")
                PutItemID(DRVOR, "BA_NR_SK", "975")
                PutItemID(DRVOR, "BA_AR_PK", "110")
                PutItemID(DRVOR, "BA_AR_SK", "110")
                PutItemID(DRVOR, "BA_SR_PK", "110")
                PutItemID(DRVOR, "BA_SR_SK", "110")
                PutItemID(DRVOR, "BA_TR_PK", "110")
                PutItemID(DRVOR, "BA_TR_SK", "110")
                PutItemID(DRVOR, "BA_GT_PK", "115")
                PutItemID(DRVOR, "BA_GT_SK", "974")

                PutItemID(DRVOR, "BK_NR", "10")
                PutItemID(DRVOR, "BK_AR", "10")
                PutItemID(DRVOR, "BK_SR", "10")
                PutItemID(DRVOR, "BK_TR", "10")
                PutItemID(DRVOR, "BK_GT", "10")
                ' The new row stores "1" for BD_FA, but when an empty BD_FA is read below, the
                ' fallback is AppVar.FIRMA rather than "1".
                PutItemID(DRVOR, "BD_FA", "1")

                Zeile.Item("DRVOR") = DRVOR
                Zeile.Item("PROGRAMM") = Me.Name
                Zeile.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(Zeile)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row is used as stored; if several rows match, only the first one is
                ' read.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Each setting below follows the same three steps: take the value from DRVOR, use the
            ' default when it comes back empty, and show it in square brackets in the caption.
            Me.tsm_BD_BA_NR_PK_EIN.Text = GetItemID(DRVOR, "BA_NR_PK")
            If Me.tsm_BD_BA_NR_PK_EIN.Text = "" Then Me.tsm_BD_BA_NR_PK_EIN.Text = "110"
            Me.tsm_BD_BA_NR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_NR_PK_EIN.Text & "]"

            ' For example, an empty BA_NR_SK gives the box "975" and the caption "Sachkonto
            ' [975]".
            Me.tsm_BD_BA_NR_SK_EIN.Text = GetItemID(DRVOR, "BA_NR_SK")
            If Me.tsm_BD_BA_NR_SK_EIN.Text = "" Then Me.tsm_BD_BA_NR_SK_EIN.Text = "975"
            Me.tsm_BD_BA_NR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_NR_SK_EIN.Text & "]"

            Me.tsm_BD_BA_AR_PK_EIN.Text = GetItemID(DRVOR, "BA_AR_PK")
            If Me.tsm_BD_BA_AR_PK_EIN.Text = "" Then Me.tsm_BD_BA_AR_PK_EIN.Text = "110"
            Me.tsm_BD_BA_AR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_AR_PK_EIN.Text & "]"

            Me.tsm_BD_BA_AR_SK_EIN.Text = GetItemID(DRVOR, "BA_AR_SK")
            If Me.tsm_BD_BA_AR_SK_EIN.Text = "" Then Me.tsm_BD_BA_AR_SK_EIN.Text = "110"
            Me.tsm_BD_BA_AR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_AR_SK_EIN.Text & "]"

            Me.tsm_BD_BA_SR_PK_EIN.Text = GetItemID(DRVOR, "BA_SR_PK")
            If Me.tsm_BD_BA_SR_PK_EIN.Text = "" Then Me.tsm_BD_BA_SR_PK_EIN.Text = "110"
            Me.tsm_BD_BA_SR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_SR_PK_EIN.Text & "]"

            Me.tsm_BD_BA_SR_SK_EIN.Text = GetItemID(DRVOR, "BA_SR_SK")
            If Me.tsm_BD_BA_SR_SK_EIN.Text = "" Then Me.tsm_BD_BA_SR_SK_EIN.Text = "110"
            Me.tsm_BD_BA_SR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_SR_SK_EIN.Text & "]"

            Me.tsm_BD_BA_TR_PK_EIN.Text = GetItemID(DRVOR, "BA_TR_PK")
            If Me.tsm_BD_BA_TR_PK_EIN.Text = "" Then Me.tsm_BD_BA_TR_PK_EIN.Text = "110"
            Me.tsm_BD_BA_TR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_TR_PK_EIN.Text & "]"

            Me.tsm_BD_BA_TR_SK_EIN.Text = GetItemID(DRVOR, "BA_TR_SK")
            If Me.tsm_BD_BA_TR_SK_EIN.Text = "" Then Me.tsm_BD_BA_TR_SK_EIN.Text = "110"
            Me.tsm_BD_BA_TR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_TR_SK_EIN.Text & "]"
            Me.tsm_BD_BA_GT_PK_EIN.Text = GetItemID(DRVOR, "BA_GT_PK")
            If Me.tsm_BD_BA_GT_PK_EIN.Text = "" Then Me.tsm_BD_BA_GT_PK_EIN.Text = "115"
            Me.tsm_BD_BA_GT_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_GT_PK_EIN.Text & "]"

            Me.tsm_BD_BA_GT_SK_EIN.Text = GetItemID(DRVOR, "BA_GT_SK")
            If Me.tsm_BD_BA_GT_SK_EIN.Text = "" Then Me.tsm_BD_BA_GT_SK_EIN.Text = "974"
            Me.tsm_BD_BA_GT_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_GT_SK_EIN.Text & "]"

            Me.tsm_BD_BK_NR_EIN.Text = GetItemID(DRVOR, "BK_NR")
            If Me.tsm_BD_BK_NR_EIN.Text = "" Then Me.tsm_BD_BK_NR_EIN.Text = "10"
            Me.tsm_BD_BK_NR.Text = "Normalrechnung [" & Me.tsm_BD_BK_NR_EIN.Text & "]"

            Me.tsm_BD_BK_AR_EIN.Text = GetItemID(DRVOR, "BK_AR")
            If Me.tsm_BD_BK_AR_EIN.Text = "" Then Me.tsm_BD_BK_AR_EIN.Text = "10"
            Me.tsm_BD_BK_AR.Text = "Abschlagsrechnung [" & Me.tsm_BD_BK_AR_EIN.Text & "]"

            Me.tsm_BD_BK_SR_EIN.Text = GetItemID(DRVOR, "BK_SR")
            If Me.tsm_BD_BK_SR_EIN.Text = "" Then Me.tsm_BD_BK_SR_EIN.Text = "10"
            Me.tsm_BD_BK_SR.Text = "Schlußrechnung [" & Me.tsm_BD_BK_SR_EIN.Text & "]"

            Me.tsm_BD_BK_TR_EIN.Text = GetItemID(DRVOR, "BK_TR")
            If Me.tsm_BD_BK_TR_EIN.Text = "" Then Me.tsm_BD_BK_TR_EIN.Text = "10"
            Me.tsm_BD_BK_TR.Text = "Teilschlußrechnung [" & Me.tsm_BD_BK_TR_EIN.Text & "]"

            Me.tsm_BD_BK_GT_EIN.Text = GetItemID(DRVOR, "BK_GT")
            If Me.tsm_BD_BK_GT_EIN.Text = "" Then Me.tsm_BD_BK_GT_EIN.Text = "10"
            Me.tsm_BD_BK_GT.Text = "Gutschrift [" & Me.tsm_BD_BK_GT_EIN.Text & "]"

            Me.tsm_BD_FA_EIN.Text = GetItemID(DRVOR, "BD_FA")
            If Me.tsm_BD_FA_EIN.Text = "" Then Me.tsm_BD_FA_EIN.Text = AppVar.FIRMA
            ' When tsm_BUFirma is checked, AppVar.FIRMA replaces the company value even if DRVOR
            ' holds one. The replaced value reaches the database only with the next L_SETZE_BD
            ' call.
            If tsm_BUFirma.Checked Then Me.tsm_BD_FA_EIN.Text = AppVar.FIRMA
            Me.tsm_BD_FA.Text = "Buchungsfirma [" & Me.tsm_BD_FA_EIN.Text & "]"

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")

        Finally
            ' The command is disposed on every path, also after an error. daKAVOR still holds it
            ' as SelectCommand until the next load or save assigns a new one.
            If cmdDatensatz IsNot Nothing Then cmdDatensatz.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Clicking this item only opens the tsm_BD dropdown; no other action is taken here.
    ''' </summary>
    Private Sub tsm_BUCHEN_Click(sender As Object, e As EventArgs) Handles tsm_BUCHEN.Click
        tsm_BD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens the tsm_BD dropdown first and then the tsm_BUCHEN dropdown, in that order.
    ''' </summary>
    Private Sub tsm_BUCHEN_SEQ_Click(sender As Object, e As EventArgs) Handles tsm_BUCHEN_SEQ.Click
        tsm_BD.ShowDropDown()
        tsm_BUCHEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Every LostFocus handler below follows this pattern: rebuild the caption from the box's text,
    ''' then save all settings through L_SETZE_BD. The text is saved as typed, with no default
    ''' applied. An emptied box is therefore stored empty, and only the next L_HOLE_BD load replaces
    ''' it with the default.
    ''' </summary>
    Private Sub tsm_BD_BA_NR_PK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_NR_PK_EIN.LostFocus
        Me.tsm_BD_BA_NR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_NR_PK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BA_NR_SK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_NR_SK_EIN.LostFocus
        Me.tsm_BD_BA_NR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_NR_SK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BA_AR_PK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_AR_PK_EIN.LostFocus
        Me.tsm_BD_BA_AR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_AR_PK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BA_AR_SK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_AR_SK_EIN.LostFocus
        Me.tsm_BD_BA_AR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_AR_SK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BA_SR_PK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_SR_PK_EIN.LostFocus
        Me.tsm_BD_BA_SR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_SR_PK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BA_SR_SK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_SR_SK_EIN.LostFocus
        Me.tsm_BD_BA_SR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_SR_SK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BA_TR_PK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_TR_PK_EIN.LostFocus
        Me.tsm_BD_BA_TR_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_TR_PK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BA_TR_SK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_TR_SK_EIN.LostFocus
        Me.tsm_BD_BA_TR_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_TR_SK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BA_GT_PK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_GT_PK_EIN.LostFocus
        Me.tsm_BD_BA_GT_PK.Text = "Personenkonto [" & Me.tsm_BD_BA_GT_PK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BA_GT_SK_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BA_GT_SK_EIN.LostFocus
        Me.tsm_BD_BA_GT_SK.Text = "Sachkonto [" & Me.tsm_BD_BA_GT_SK_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BK_NR_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BK_NR_EIN.LostFocus
        Me.tsm_BD_BK_NR.Text = "Normalrechnung [" & Me.tsm_BD_BK_NR_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BK_AR_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BK_AR_EIN.LostFocus
        Me.tsm_BD_BK_AR.Text = "Abschlagsrechnung [" & Me.tsm_BD_BK_AR_EIN.Text & "]"
        L_SETZE_BD()
    End Sub
    Private Sub tsm_BD_BK_SR_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BK_SR_EIN.LostFocus
        Me.tsm_BD_BK_SR.Text = "Schlußrechnung [" & Me.tsm_BD_BK_SR_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BK_TR_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BK_TR_EIN.LostFocus
        Me.tsm_BD_BK_TR.Text = "Teilschlußrechnung [" & Me.tsm_BD_BK_TR_EIN.Text & "]"
        L_SETZE_BD()
    End Sub

    Private Sub tsm_BD_BK_GT_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_BK_GT_EIN.LostFocus
        Me.tsm_BD_BK_GT.Text = "Gutschrift [" & Me.tsm_BD_BK_GT_EIN.Text & "]"
        L_SETZE_BD()
    End Sub


    ''' <summary>
    ''' The company box is saved like the others; tsm_BUFirma only matters when L_HOLE_BD loads the
    ''' values again.
    ''' </summary>
    Private Sub tsm_BD_FA_EIN_LostFocus(sender As Object, e As EventArgs) Handles tsm_BD_FA_EIN.LostFocus
        Me.tsm_BD_FA.Text = "Buchungsfirma [" & Me.tsm_BD_FA_EIN.Text & "]"
        L_SETZE_BD()
    End Sub


    ''' <summary>
    ''' Writes every input box back into DRVOR of the existing settings row, starting from the
    ''' stored DRVOR text rather than from an empty string. If no row matches, Rows(0) throws, the
    ''' error goes to Fehlermeldung and nothing is saved. Because every handler calls this, each
    ''' change writes all sixteen values, not only the one that was edited.
    ''' </summary>
    Private Sub L_SETZE_BD()
        Dim cmdDatensatz As New Odbc.OdbcCommand
        cmdDatensatz.Parameters.Clear()
        Try
            cmdDatensatz.Connection = cnnPGMKAIBS
            cmdDatensatz.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDatensatz.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDatensatz.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDatensatz.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDatensatz
            ' Re-reading before each save means the UPDATE generated by the builder compares
            ' against the row as it is currently stored, not against an older copy held from the
            ' last load.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cmb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' These calls run in the same key order as in L_HOLE_BD; each one puts one box's
                ' current text into DRVOR under its key.
                PutItemID(DRVOR, "BA_NR_PK", Me.tsm_BD_BA_NR_PK_EIN.Text)
                PutItemID(DRVOR, "BA_NR_SK", Me.tsm_BD_BA_NR_SK_EIN.Text)
                PutItemID(DRVOR, "BA_AR_PK", Me.tsm_BD_BA_AR_PK_EIN.Text)
                PutItemID(DRVOR, "BA_AR_SK", Me.tsm_BD_BA_AR_SK_EIN.Text)
                PutItemID(DRVOR, "BA_SR_PK", Me.tsm_BD_BA_SR_PK_EIN.Text)
                PutItemID(DRVOR, "BA_SR_SK", Me.tsm_BD_BA_SR_SK_EIN.Text)
                PutItemID(DRVOR, "BA_TR_PK", Me.tsm_BD_BA_TR_PK_EIN.Text)
                PutItemID(DRVOR, "BA_TR_SK", Me.tsm_BD_BA_TR_SK_EIN.Text)
                PutItemID(DRVOR, "BA_GT_PK", Me.tsm_BD_BA_GT_PK_EIN.Text)
                PutItemID(DRVOR, "BA_GT_SK", Me.tsm_BD_BA_GT_SK_EIN.Text)

                PutItemID(DRVOR, "BK_NR", Me.tsm_BD_BK_NR_EIN.Text)
                PutItemID(DRVOR, "BK_AR", Me.tsm_BD_BK_AR_EIN.Text)
                PutItemID(DRVOR, "BK_SR", Me.tsm_BD_BK_SR_EIN.Text)
                PutItemID(DRVOR, "BK_TR", Me.tsm_BD_BK_TR_EIN.Text)
                PutItemID(DRVOR, "BK_GT", Me.tsm_BD_BK_GT_EIN.Text)

                PutItemID(DRVOR, "BD_FA", Me.tsm_BD_FA_EIN.Text)

                ' The updated DRVOR text goes into the row, and PROGRAMM and BENUTZER are set to
                ' the same values the query used, so the key of the row does not change when
                ' Update writes it.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = "ALLE"
                daKAVOR.Update(dtKAVOR)
            End With


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            ' Finally still runs after this Exit Sub, so the command is disposed on the error path
            ' as well.
            Exit Sub
        Finally
            If cmdDatensatz IsNot Nothing Then cmdDatensatz.Dispose()
        End Try

    End Sub

End Class
