' Adds a way to turn one project item into a new catalog entry under a number the user picks, and
' sets up a one-row entry grid. The menu click shows two toolbar boxes for the source number and
' the target number, and explains them in an ASK() dialog. The boxes' Enter, KeyDown and Leave
' handlers show hints on the status line and move focus from source to target to F8. L_ERZEUGE_TL
' checks the target number, reads the source row from KABTL and its rows from KABEKT, and writes
' copies through daKASTL and daKASEKT. The project keys come from PR_FIRMA, PROJEKT_NR and
' OZAktuell, and the catalog keys from TL_FIRMA and uk_tl.
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Toggles the two input boxes. When they are visible, a click hides both and keeps whatever
    ''' text they hold. Otherwise it shows them in the header colours, explains the input in a
    ''' dialog and then puts focus on the source number box.
    ''' </summary>
    Private Sub tsm_STAMM_TL_Click(sender As Object, e As EventArgs) Handles tsm_STAMM_TL.Click

        If tsb_TLNR.Visible = True Then
            tsb_TLNR.Visible = False
            tsb_TSNR.Visible = False
        Else
            tsb_TLNR.Visible = True
            tsb_TLNR.BackColor = HeaderFarbe
            tsb_TLNR.ForeColor = Color.Black

            tsb_TSNR.Visible = True
            tsb_TSNR.BackColor = HeaderFarbe
            tsb_TSNR.ForeColor = Color.Black

            ' Every T and B entry is written, and the unused ones are set to empty strings. BI is
            ' "I" here; the error paths below use "W" or "F".
            UFModule.PutItemID(ASKText, "T0", "Geben Sie jetzt bitte die Nummer der TL [1,2,...,999], sowie die gewüschte Stamm-TL Nummer ein!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "Hinweis:")
            UFModule.PutItemID(ASKText, "T3", "Diese Nummern können jetzt oben in der -jetzt sichtbaren- 'Icon' Zeile eingegeben werden!")
            UFModule.PutItemID(ASKText, "T4", "Nach der Eingabe der Nummern mit 'F8' (=Erzeugen) auslösen oder mit 'F7' (=Abbruch).")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            ' In this file, DollarStatus is always set to 0 just before ASK() is called; keep that
            ' order when adding new dialogs.
            DollarStatus = 0
            ASK()

            ' Focusing the box fires tsb_TLNR_Enter, which puts the source number hint on the
            ' status line.
            tsb_TLNR.Focus()

        End If

    End Sub

    Private Sub tsb_TLNR_Enter(sender As Object, e As EventArgs) Handles tsb_TLNR.Enter

        ' While StartMerker is True, the hint is skipped and the status line is left unchanged.
        If StartMerker = True Then

        Else

            iBS_SetStatusText("Aus welcher Teilleistung [1,...,999] soll die Stamm TL erzeugt werden? [F7=Abbruch/F8=Erzeugen]")
            Refresh()

        End If

    End Sub

    Private Sub tsb_TLNR_KeyDown(sender As Object, e As KeyEventArgs) Handles tsb_TLNR.KeyDown

        ' Up keeps focus here, while Down and Enter move to the target box. The other listed keys
        ' have empty branches, and e.Handled is never set, so every key still gets the box's
        ' normal processing.
        Select Case e.KeyValue
            Case Keys.Up
                tsb_TLNR.Focus()
            Case Keys.Down
                tsb_TSNR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Enter
                tsb_TSNR.Focus()
            Case Keys.Escape
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.Home
        End Select

    End Sub

    Private Sub tsb_TLNR_Leave(sender As Object, e As EventArgs) Handles tsb_TLNR.Leave

        ' Turns the entry into a whole number with no decimals and at least one digit. For
        ' example, a decimal value of 12.6 becomes "13" and a value of 0 becomes "0". L_ERZEUGE_TL
        ' later reads this text with iBSInt.
        Me.tsb_TLNR.Text = iBSDec(Me.tsb_TLNR.Text).ToString("##0")
        ' Clears the hint set in tsb_TLNR_Enter.
        iBS_SetStatusText("")

        Refresh()

    End Sub

    Private Sub tsb_TSNR_Enter(sender As Object, e As EventArgs) Handles tsb_TSNR.Enter

        If StartMerker = True Then

        Else

            ' Same pattern as the source box: no hint while StartMerker is True.
            iBS_SetStatusText("Nummer der Stamm TL. [F7=Abbruch/F8=Erzeugen]")
            Refresh()

        End If

    End Sub

    Private Sub tsb_TSNR_KeyDown(sender As Object, e As KeyEventArgs) Handles tsb_TSNR.KeyDown

        ' Up goes back to the source box, while Down and Enter go on to F8. All other listed keys
        ' do nothing here.
        Select Case e.KeyValue
            Case Keys.Up
                tsb_TLNR.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Enter
                F8.Focus()
            Case Keys.Escape
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.Home
        End Select

    End Sub

    Private Sub tsb_TSNR_Leave(sender As Object, e As EventArgs) Handles tsb_TSNR.Leave

        ' Unlike the source box, the target text is not reformatted, so letters and leading zeros
        ' stay as typed.
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Creates the catalog entry in a fixed order: check the target number is given, make sure it
    ''' is not yet in KASTL, read the source from KABTL, insert the KASTL row, then copy the KABEKT
    ''' rows into KASEKT. Each failed check or exception shows a message and leaves the method, so
    ''' later steps never run.
    ''' </summary>
    Private Sub L_ERZEUGE_TL()

        ' A blank or whitespace-only target number stops the method before any database access.
        If iBSStr(tsb_TSNR.Text).Trim = "" Then

            ASKText = ""

            UFModule.PutItemID(ASKText, "T0", "Sie haben keine Stammdatenummer eingegeben!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()

            tsb_TSNR.Focus()
            Exit Sub

        End If

        ' This query checks that the target is not a duplicate. It also gives dtKASTL the KASTL
        ' columns that NewRow and daKASTL.Update need further down.
        Dim cmdDatenlesen As New Odbc.OdbcCommand

        Using cmdDatenlesen

            Try

                cmdDatenlesen.Connection = cnnPGMKAIBS

                cmdDatenlesen.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

                cmdDatenlesen.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                cmdDatenlesen.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                cmdDatenlesen.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(tsb_TSNR.Text).Trim

                cmdDatenlesen.CommandType = CommandType.Text

                daKASTL.SelectCommand = cmdDatenlesen

                ' A new table on each run means rows from an earlier run are not sent again by
                ' Update.
                dtKASTL = New DataTable

                daKASTL.Fill(dtKASTL)

                ' Any match with the same firm, catalog and number is a duplicate. The user is
                ' warned, focus goes to the source box, and nothing is written.
                If dtKASTL.Rows.Count > 0 Then

                    ASKText = ""

                    UFModule.PutItemID(ASKText, "T0", "Die Teilleistung '" & iBSStr(tsb_TSNR.Text).Trim & "' existiert bereits!")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")
                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "")
                    UFModule.PutItemID(ASKText, "B2", "")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")
                    UFModule.PutItemID(ASKText, "BI", "W")

                    DollarStatus = 0
                    ASK()

                    tsb_TLNR.Focus()
                    Exit Sub

                End If

            Catch ex As Exception

                ' A read failure is passed to Fehlermeldung, and the method ends with nothing
                ' written.
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")

                Exit Sub

            End Try

        End Using

        Dim cmdTL As New Odbc.OdbcCommand

        Try

            cmdTL.Parameters.Clear()

            cmdTL.Connection = cnnPGMKAIBS

            ' Looks up the source row by the project keys and the source number typed by the user.
            cmdTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"

            cmdTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            cmdTL.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(tsb_TLNR.Text)

            cmdTL.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmdTL

            dtKABTL = New DataTable

            ' Fill returns the number of rows added, so 0 means the source number does not exist
            ' in this project and item.
            If daKABTL.Fill(dtKABTL) = 0 Then

                ASKText = ""

                UFModule.PutItemID(ASKText, "T0", "Die Teilleistung '" & iBSInt(tsb_TLNR.Text) & "' ist nicht vorhanden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()

                tsb_TLNR.Focus()
                Exit Sub

            End If

        Catch ex As Exception

            cmdTL.Dispose()

            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        End Try

        Dim rwSTL As DataRow

        ' The new row's key fields come from the catalog values and the target number. The
        ' descriptive fields come from the source row, with text trimmed and numbers read via
        ' iBSDec.
        rwSTL = dtKASTL.NewRow

        Try

            rwSTL("FIRMA") = TL_FIRMA
            rwSTL("KATALOG") = uk_tl
            rwSTL("NUMMER") = iBSStr(tsb_TSNR).Trim

            ' Only the first matching source row is used; any further matches are ignored.
            rwSTL("BEZ") = iBSStr(dtKABTL.Rows(0)("BEZ")).Trim
            rwSTL("ME") = iBSStr(dtKABTL.Rows(0)("ME")).Trim

            rwSTL("RAF") = iBSStr(dtKABTL.Rows(0)("RAF")).Trim
            rwSTL("RAL") = iBSStr(dtKABTL.Rows(0)("RAL")).Trim

            rwSTL("FAK") = iBSDec(dtKABTL.Rows(0)("FAK"))
            rwSTL("LEI") = iBSDec(dtKABTL.Rows(0)("LEI"))

            rwSTL("KOS") = iBSDec(dtKABTL.Rows(0)("KOS"))
            rwSTL("STD") = iBSDec(dtKABTL.Rows(0)("STD"))

            dtKASTL.Rows.Add(rwSTL)

            Try

                ' Update sends the one Added row in dtKASTL. If it fails, the user sees the "F"
                ' dialog and Fehlermeldung, and the method ends before any KABEKT rows are copied.
                daKASTL.Update(dtKASTL)

            Catch ex As Exception

                ASKText = ""

                UFModule.PutItemID(ASKText, "T0", "Fehler beim Erzeugen der neuen Stamm TL!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()

                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")

                Exit Sub

            End Try

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally
            cmdDatenlesen.Dispose()

        End Try

        Dim cmdStamm As New Odbc.OdbcCommand

        cmdStamm.Parameters.Clear()

        cmdStamm.Connection = cnnPGMKAIBS

        ' Reads the source's rows in ascending NR order, so the copies are inserted in that order
        ' too.
        cmdStamm.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"

        cmdStamm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdStamm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmdStamm.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
        cmdStamm.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(tsb_TLNR.Text)

        cmdStamm.CommandType = CommandType.Text

        daKABEKT.SelectCommand = cmdStamm

        dtKABEKT = New DataTable

        ' If the source has no rows, only the KASTL row is created, and the success message still
        ' appears.
        If daKABEKT.Fill(dtKABEKT) > 0 Then

            For MSX As Integer = 0 To dtKABEKT.Rows.Count - 1

                ' Each source row becomes one dtKASEKT row. It uses the same catalog keys and
                ' target number as the KASTL row, and its EKT is taken from the source NR.
                Dim rwSS As DataRow = dtKASEKT.NewRow()

                Try

                    rwSS("FIRMA") = TL_FIRMA
                    rwSS("KATALOG") = uk_tl
                    rwSS("NUMMER") = iBSStr(tsb_TSNR).Trim

                    rwSS("EKT") = iBSInt(dtKABEKT.Rows(MSX)("NR"))

                    rwSS("BEZ") = iBSStr(dtKABEKT.Rows(MSX)("BEZ")).Trim
                    rwSS("ME") = iBSStr(dtKABEKT.Rows(MSX)("ME")).Trim
                    rwSS("KA") = iBSStr(dtKABEKT.Rows(MSX)("KA")).Trim

                    rwSS("RAF") = iBSStr(dtKABEKT.Rows(MSX)("RAF")).Trim
                    rwSS("RAL") = iBSStr(dtKABEKT.Rows(MSX)("RAL")).Trim

                    rwSS("FAK") = iBSDec(dtKABEKT.Rows(MSX)("FAK"))
                    rwSS("LEI") = iBSDec(dtKABEKT.Rows(MSX)("LEI"))
                    rwSS("KOF") = iBSDec(dtKABEKT.Rows(MSX)("KOF"))

                    rwSS("KOS") = iBSDec(dtKABEKT.Rows(MSX)("KOS"))
                    rwSS("STD") = iBSDec(dtKABEKT.Rows(MSX)("STD"))

                    dtKASEKT.Rows.Add(rwSS)

                    Try

                        ' Update is called once per row. After a successful call the adapter
                        ' accepts the changes, so the next call sends only the newly added row.
                        ' For example, 3 source rows mean 3 calls, each inserting one row. If a
                        ' call fails, the method ends without a success message, and the KASTL row
                        ' and the rows stored before it remain.
                        daKASEKT.Update(dtKASEKT)

                    Catch ex As Exception

                        Dim st As New StackTrace()
                        Dim FM As New Fehlermeldung(st, ex, False, "")

                        Exit Sub

                    End Try

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim FM As New Fehlermeldung(st, ex, False, "")

                    Exit Sub

                Finally

                End Try

            Next

        End If

        ASKText = ""

        ' This is reached only when every write above has succeeded.
        UFModule.PutItemID(ASKText, "T0", "Die Stamm TL '" & iBSStr(tsb_TSNR.Text).Trim & "' wurde neu angelegt.")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()

        ' Clearing and hiding both boxes means the next menu click starts with empty inputs.
        tsb_TLNR.Text = ""
        tsb_TLNR.Visible = False

        tsb_TSNR.Text = ""
        tsb_TSNR.Visible = False

    End Sub

    ''' <summary>
    ''' Gives focus to the count control of the first checked box, tested in the order MA, GE, LO,
    ''' TL. If none is checked, nothing happens.
    ''' </summary>
    Private Sub tsm_STAMM_Click(sender As Object, e As EventArgs) Handles tsm_STAMM.Click

        If CB_MA.Checked = True Then
            MAANZ.Focus()
        ElseIf CB_GE.Checked = True Then
            GEANZ.Focus()
        ElseIf CB_LO.Checked = True Then
            LOANZ.Focus()
        ElseIf CB_TL.Checked = True Then
            TLANZ.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Builds a one-row table of empty fields and binds it to the TLEIN grid, ready for entry.
    ''' </summary>
    Private Sub L_TLEIN()

        ' Unbinds the old table before the columns are rebuilt.
        TLEIN.DataSource = Nothing

        Dim dtTL As New DataTable

        ' Only NR_ holds an integer. STD and EP_ are held as strings, like the text columns.
        dtTL.Columns.Add("NR_", GetType(Integer))
        dtTL.Columns.Add("SNR", GetType(String))
        dtTL.Columns.Add("BEZ", GetType(String))
        dtTL.Columns.Add("ME_", GetType(String))
        dtTL.Columns.Add("RAF", GetType(String))
        dtTL.Columns.Add("RAL", GetType(String))
        dtTL.Columns.Add("STD", GetType(String))
        dtTL.Columns.Add("EP_", GetType(String))

        Dim rwTL As DataRow

        rwTL = dtTL.NewRow

        ' The single row is numbered 1; all other fields start empty.
        rwTL("NR_") = 1
        rwTL("SNR") = ""
        rwTL("BEZ") = ""
        rwTL("ME_") = ""
        rwTL("RAF") = ""
        rwTL("RAL") = ""
        rwTL("STD") = ""
        rwTL("EP_") = ""

        dtTL.Rows.Add(rwTL)

        TLEIN.Visible = True
        ' The grid is 50 pixels high, as wide as EKEIN, and placed at the top-left corner of its
        ' container.
        TLEIN.Height = 50
        TLEIN.Width = EKEIN.Width
        TLEIN.Location = New Point(0, 0)

        TLEIN.DataSource = dtTL

        TLEIN.Focus()

    End Sub

End Class
