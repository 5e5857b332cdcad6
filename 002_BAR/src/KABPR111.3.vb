' Event handlers for the KABPR111 form. B_REF_Click loads the KAVOR row for program "KABEK218" and
' the current user, writes H_NUMMER into the first blank of the ten Projekt_0 to Projekt_9 items
' inside that row's DRVOR string, reports the outcome through ASK, and writes the row back through
' daKAVOR. The option menu items hand each click to L_UPDATE_KABPRO, which is given a field name,
' or to L_UPDATE_KABPRZ, which is called without one. After that, L_OPTIONEN reopens the option
' menu, and MouseEnter handlers put a description of each option in the status bar.
#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports BAR.DB_ZUGRIFF.DBErrors
Imports BAR.DB_ZUGRIFF.MSODBC_HANDLING
Imports CYLARIA.ENTW.iBS
Imports GL
#End Region

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Stores the current project as a reference project. The DRVOR column holds the ten slots as
    ''' keyed items that are read with GetItemID and written with PutItemID. The first blank slot is
    ''' filled, and the whole string is then saved back into the same KAVOR row.
    ''' </summary>
    Private Sub B_REF_Click(sender As Object, e As EventArgs) Handles B_REF.Click

        Dim cDRVOR As String

        Dim cmdSearch As New OdbcCommand
        cmdSearch.Parameters.Clear()

        ' Starts as Nothing so the Finally block can tell whether the builder was ever created,
        ' for example when Fill fails before the builder is constructed.
        Dim cb As OdbcCommandBuilder = Nothing

        Try
            With cmdSearch
                ' ODBC binds "?" markers by position, not by name. The PROGRAMM parameter must
                ' therefore be added before BENUTZER to match the order in the WHERE clause.
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR" &
                               " WHERE PROGRAMM = ?" &
                               " and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABEK218"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = System.Data.CommandType.Text
                ' DataAdapter.Fill opens the connection itself if it is closed and closes it again
                ' afterwards.
                daKAVOR.SelectCommand = cmdSearch
                ' Clearing first keeps rows from an earlier click out of the table, so Rows(0)
                ' below is always the row just loaded.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The builder derives the insert, update and delete statements from the SELECT,
                ' and the result set needs a key or unique column for that to work. Passing True
                ' makes the generated parameters use column names. The Update call further down
                ' depends on these commands.
                cb = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            End With

            With dtKAVOR
                Dim drv As DataRow
                ' Only the first matching row is used. If the user has no KAVOR row for this
                ' program, this throws and the outer Catch reports it, so no row is created here.
                drv = .Rows(0)
                cDRVOR = drv("DRVOR")

                ' Reset so that no keys left over from an earlier dialog reach ASK.
                ASKText = ""

                ' The slots are tested strictly in order, and a slot counts as free when its
                ' trimmed value is blank. Example: Projekt_0 and Projekt_1 are filled and
                ' Projekt_2 is blank, so the number goes into Projekt_2 and the message reads
                ' "3.Referenzprojekt". No branch checks whether H_NUMMER is already in another
                ' slot, so the same project can take several slots.
                If iBSStr(GetItemID(cDRVOR, "Projekt_0")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_0", H_NUMMER.Value)   'Referenzprojekt eintragen
                    ' Only T0 and the OK caption on B0 carry content here. The other five text
                    ' keys and five button keys are written explicitly as blank.
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 1.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    ' Set to 0 before every ASK call so that any value read afterwards comes from
                    ' this dialog.
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_1")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_1", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 2.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_2")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_2", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 3.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_3")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_3", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 4.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_4")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_4", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 5.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_5")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_5", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 6.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_6")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_6", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 7.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_7")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_7", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 8.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_8")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_8", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 9.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf iBSStr(GetItemID(cDRVOR, "Projekt_9")).Trim = "" Then
                    PutItemID(cDRVOR, "Projekt_9", H_NUMMER.Value)   'Referenzprojekt eintragen
                    PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' ist als 10.Referenzprojekt [von 10 möglichen] hinterlegt worden.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ' Each of the ten success branches differs only in the slot key and the
                    ' ordinal in the message.
                    ASK()
                Else

                    ' Reached when all ten slots are filled. cDRVOR stays unchanged, and the row
                    ' is still written back below.
                    PutItemID(ASKText, "T0", "Hinterlegung als Referenzprojekt nicht mehr möglich. Es sind schon '10' Projekte hinterlegt.")
                    PutItemID(ASKText, "T1", "Entfernen Sie in der Projektliste nicht benötigte Referenzprojekte.")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    ' The second button offers to open the project list.
                    PutItemID(ASKText, "B1", "Projektliste jetzt aufrufen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ' When ASK leaves DollarStatus at 2, the project search toolbar button is
                    ' clicked programmatically. Its handler runs before the save that follows.
                    If DollarStatus = 2 Then
                        tsb_PRSUCH.PerformClick()
                    End If
                End If
                ' The edited DRVOR string goes back into the row. PROGRAMM and BENUTZER are set to
                ' the same values the SELECT filtered on.
                drv("DRVOR") = cDRVOR
                drv("PROGRAMM") = "KABEK218"
                drv("BENUTZER") = AppVar.BENUTZER
                ' A save failure is reported on its own here. Exit Sub still passes through the
                ' outer Finally, so the command and the builder are disposed.
                Try
                    Me.daKAVOR.Update(dtKAVOR)
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End With
        Catch ex As Exception
            ' Catches failures while loading, while reading Rows(0) or DRVOR, or while building
            ' the commands.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every exit path, including both Exit Sub statements.
            If cmdSearch IsNot Nothing Then cmdSearch.Dispose()
            If cb IsNot Nothing Then cb.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The field name "ME_RUND" is passed to L_UPDATE_KABPRO, and only then is the menu reopened.
    ''' </summary>
    Private Sub tsm_ME_RUND_Click(sender As Object, e As EventArgs) Handles tsm_ME_RUND.Click

        Call L_UPDATE_KABPRO("ME_RUND")
        Call L_OPTIONEN()

    End Sub

    ''' <summary>
    ''' This hover handler sets the status text without the Refresh call used by the other option
    ''' hover handlers.
    ''' </summary>
    Private Sub tsm_ME_RUND_MouseEnter(sender As Object, e As EventArgs) Handles tsm_ME_RUND.MouseEnter

        iBS_SetStatusText("Aktiviert: Bei der Mengenermittlung wird nach den Anzahl Nachkommastellen der Mengeneinheiten der Positionen gerundet, sonst auf 3 Nachkommastellen..")

    End Sub

    ''' <summary>
    ''' Same pattern as ME_RUND, with the field name "AUTOBLATT".
    ''' </summary>
    Private Sub tsm_AUTOBLATT_Click(sender As Object, e As EventArgs) Handles tsm_AUTOBLATT.Click

        Call L_UPDATE_KABPRO("AUTOBLATT")
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_AUTOBLATT_MouseEnter(sender As Object, e As EventArgs) Handles tsm_AUTOBLATT.MouseEnter

        iBS_SetStatusText("Aktiviert: Für jede neu bearbeitete Position wird ein neues Aufmaßblatt angelegt.")
        ' Repaints the form at once so the new status text shows while the pointer is still over
        ' the item.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' This option and the ones that follow call L_UPDATE_KABPRZ without an argument, unlike the
    ''' L_UPDATE_KABPRO handlers, which name their field.
    ''' </summary>
    Private Sub tsm_NK2_RUND_Click(sender As Object, e As EventArgs) Handles tsm_NK2_RUND.Click

        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_NK2_RUND_MouseEnter(sender As Object, e As EventArgs) Handles tsm_NK2_RUND.MouseEnter

        iBS_SetStatusText("Aktiviert: Generell wird das Ergebnis der Mengenermittlung auf 2 Nachkommastellen gerundet.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same update-then-reopen sequence for the estimated-quantity option.
    ''' </summary>
    Private Sub tsm_SCHME_Click(sender As Object, e As EventArgs) Handles tsm_SCHME.Click

        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_SCHME_MouseEnter(sender As Object, e As EventArgs) Handles tsm_SCHME.MouseEnter

        iBS_SetStatusText("Aktiviert: Schätzmengen [KZ=S] können eingegeben werden. Diese werden dann automatisch neutralisiert [-->KZ=*], wenn die 'richtigen' Mengen eingegeben werden.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same sequence for the option that places received payments on the first page.
    ''' </summary>
    Private Sub tsm_ANL1_Click(sender As Object, e As EventArgs) Handles tsm_ANL1.Click

        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_ANL1_MouseEnter(sender As Object, e As EventArgs) Handles tsm_ANL1.MouseEnter

        iBS_SetStatusText("Aktiviert: Die erhaltenen Zahlungen werden nicht als Anlage, sondern auf der 1.Seite [=Deckblatt] aufgeführt.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same sequence for the REB 2009 option.
    ''' </summary>
    Private Sub tsm_REB2009_Click(sender As Object, e As EventArgs) Handles tsm_REB2009.Click

        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_REB2009_MouseEnter(sender As Object, e As EventArgs) Handles tsm_REB2009.MouseEnter

        iBS_SetStatusText("Aktiviert: Die Optione nach REB 2009 werden aktiviert.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same sequence for the BGLA option. Its hover text is set further down.
    ''' </summary>
    Private Sub tsm_BGLA_Click(sender As Object, e As EventArgs) Handles tsm_BGLA.Click

        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    ''' <summary>
    ''' LVM_NOTIZ and VAM_NOTIZ exclude each other. Checking one clears the other before the update
    ''' call, so L_UPDATE_KABPRZ never sees both checked. Unchecking one leaves the other as it was,
    ''' so both may end up unchecked.
    ''' </summary>
    Private Sub tsm_LVM_NOTIZ_Click(sender As Object, e As EventArgs) Handles tsm_LVM_NOTIZ.Click

        If tsm_LVM_NOTIZ.Checked Then
            tsm_VAM_NOTIZ.Checked = False
        End If
        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    ''' <summary>
    ''' Mirror of the LVM_NOTIZ handler with the roles of the two items swapped.
    ''' </summary>
    Private Sub tsm_VAM_NOTIZ_Click(sender As Object, e As EventArgs) Handles tsm_VAM_NOTIZ.Click

        If tsm_VAM_NOTIZ.Checked Then
            tsm_LVM_NOTIZ.Checked = False
        End If
        Call L_UPDATE_KABPRZ()
        Call L_OPTIONEN()

    End Sub

    Private Sub tsm_BGLA_MouseEnter(sender As Object, e As EventArgs) Handles tsm_BGLA.MouseEnter

        iBS_SetStatusText("Aktiviert: Bei Anlage eines neuen Aufmassblattes wird dieses als Adressblattnummer verwandt.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Passes the "ADRESSEN" field to L_UPDATE_KABPRO whenever the text box loses focus, whether or
    ''' not its text changed. L_OPTIONEN is not called, so the menu is not reopened.
    ''' </summary>
    Private Sub tst_ADRESSEN_LostFocus(sender As Object, e As EventArgs) Handles tst_ADRESSEN.LostFocus

        Call L_UPDATE_KABPRO("ADRESSEN")

    End Sub

    ''' <summary>
    ''' Reopens the option menu after an item click has closed it, so further options can be toggled
    ''' without navigating again. The parent tsm_OPTIONEN must be shown before its child
    ''' tsm_OPT_MAS, because the child's dropdown is anchored to the parent's open dropdown.
    ''' </summary>
    Private Sub L_OPTIONEN()

        tsm_OPTIONEN.ShowDropDown()
        tsm_OPT_MAS.ShowDropDown()

    End Sub

End Class
