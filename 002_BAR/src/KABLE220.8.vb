' Handles a form's bulk replacement of an old cost type with a new one on the EKT rows the user
' marked in the EKANZ grid, plus a lookup of factor values and an F2 shortcut. B_KA_Click checks
' the two dropdowns, reads both cost types from KABKOA and compares their input type. It then asks
' the user to confirm and runs one UPDATE on KABEKT for each marked row. It logs every change in
' dtPROTO, writes that log to a text file, opens it in Notepad and reloads the grid. All dialogs
' go through ASKText, PutItemID, ASK and DollarStatus, and all database access uses the shared
' connection cnnPGMKAIBS.
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each validation failure shows a one-button dialog, moves focus to the offending dropdown and
    ''' leaves before any database work. The order is: old type chosen, new type chosen, not
    ''' identical, same input type, at least one row marked, then confirmation.
    ''' </summary>
    Private Sub B_KA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_KA.Click
        Dim Tmp_KAA() As String
        Dim Tmp_KAN() As String

        If DD_KAA.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenart (alt) gewählt!")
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
            DD_KAA.Focus()
            Exit Sub
        End If

        If DD_KAN.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenart (neu) gewählt!")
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
            DD_KAN.Focus()
            Exit Sub
        End If

        ' Compares the full dropdown texts, so two entries with the same number but different
        ' trailing text would pass this check.
        If DD_KAA.Text = DD_KAN.Text Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart (alt) ist identisch mit der Kostenart (neu)!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            ASK()
            DD_KAN.Focus()
            Exit Sub
        End If

        ' The dropdown text is split on "·" and only the first segment is used as the cost-type
        ' number, e.g. "4711·Material" gives "4711" after trimming. Both the KABKOA lookup and the
        ' UPDATE use this value.
        Tmp_KAA = DD_KAA.Text.Split("·")
        Using MyCmd As New Odbc.OdbcCommand
            MyCmd.Parameters.Clear()

            ' A failed lookup is reported through Fehlermeldung and is not rethrown. The check
            ' after both lookups then stops the method.
            Try
                MyCmd.Connection = cnnPGMKAIBS
                MyCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                MyCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                MyCmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                MyCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(Tmp_KAA(0)).Trim
                MyCmd.CommandType = CommandType.Text

                daKABKAA.SelectCommand = MyCmd
                ' A fresh DataTable is created before each Fill, so rows from an earlier click
                ' cannot survive into this comparison once the fill has been reached.
                dtKABKAA = New DataTable
                daKABKAA.Fill(dtKABKAA)
            Catch ex As Exception
                Dim MyFM As New Fehlermeldung(New StackTrace, ex, False)
            End Try
        End Using

        Tmp_KAN = DD_KAN.Text.Split("·")
        Using MyCmd As New Odbc.OdbcCommand
            MyCmd.Parameters.Clear()

            Try
                MyCmd.Connection = cnnPGMKAIBS
                MyCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                MyCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                MyCmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                MyCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(Tmp_KAN(0)).Trim
                MyCmd.CommandType = CommandType.Text

                daKABKAN.SelectCommand = MyCmd
                dtKABKAN = New DataTable
                daKABKAN.Fill(dtKABKAN)
            Catch ex As Exception
                Dim MyFM As New Fehlermeldung(New StackTrace, ex, False)
            End Try
        End Using

        ' If either lookup returned no row, or its table is Nothing, the method ends silently
        ' without a dialog.
        If dtKABKAA Is Nothing OrElse dtKABKAN Is Nothing OrElse dtKABKAA.Rows.Count = 0 OrElse dtKABKAN.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Only the first matching KABKOA row of each type is compared. The replacement is refused
        ' when their ART values differ.
        If dtKABKAA.Rows(0).Item("ART") <> dtKABKAN.Rows(0).Item("ART") Then
            ASKText = ""
            Dim TMP_1 As String = ""
            Dim TMP_2 As String = ""

            ' Only ART "S" is treated as hour input. Any other value is described to the user as
            ' amount input.
            If dtKABKAA.Rows(0).Item("ART") = "S" Then
                TMP_1 = "Kostenart (alt) hat den Typ 'Stundeneingabe'"
                TMP_2 = "Kostenart (neu) hat den Typ 'Betragseingabe'"
            Else
                TMP_1 = "Kostenart (alt) hat den Typ 'Betragseingabe'"
                TMP_2 = "Kostenart (neu) hat den Typ 'Stundeneingabe'"
            End If

            PutItemID(ASKText, "T0", "Die Kostenart (alt) und Kostenart (neu) haben unterschiedliche Eingabearten!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", TMP_1)
            PutItemID(ASKText, "T3", TMP_2)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            ASK()
            DD_KAN.Focus()
            Exit Sub
        End If

        ASKText = ""
        Dim ANZ As Integer = 0
        ' Counts the grid rows whose MAR cell is True. The count is used for the empty check and
        ' is shown in the confirmation text.
        For Each MyRow As UltraGridRow In EKANZ.Rows
            If MyRow.Cells("MAR").Value = True Then
                ANZ += 1
            End If
        Next

        If ANZ = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine EKT's zum Ersetzen der Kostenarten markiert!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            ASK()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Kostenarten bei den")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", ANZ)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "markierten EKT's wirklich ersetzt werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte EKT's entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte EKT's 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        Dim VAR_ID As Integer = 0

        ASK()

        ' DollarStatus holds the dialog result after ASK. Value 2 (matching the "remove marks"
        ' button label) clears both selection and MAR on marked rows. Value 3 only deselects them.
        ' Both end the method, and every other value proceeds with the replacement.
        Select Case DollarStatus
            Case 2
                For Each MyRow As UltraGridRow In EKANZ.Rows
                    If MyRow.Cells("MAR").Value = True Then
                        MyRow.Selected = False
                        MyRow.Cells("MAR").Value = False
                    End If
                Next
                Exit Sub
            Case 3
                For Each MyRow As UltraGridRow In EKANZ.Rows
                    If MyRow.Cells("MAR").Value = True Then
                        MyRow.Selected = False
                    End If
                Next
                Exit Sub
            Case Else
        End Select

        ' Called with the number of marked rows before the loop. The loop then advances UPB by one
        ' step for each marked row it processes.
        L_PB_ANZ(, ANZ)

        ' LoeschenAktiv is the cancel flag checked inside the loop. While it is True, F7's caption
        ' offers cancelling instead of ending.
        LoeschenAktiv = True
        iBS_SetStatusText("Ersetzen der Kostenarten der EKT's aktiv...")
        Me.Refresh()
        F7.Text = "F7: Abbrechen"

        ' ANZ is reused from here on to count the rows actually changed, not the rows marked.
        ANZ = 0

        For Each MyRow As UltraGridRow In EKANZ.Rows
            ' DoEvents lets the form process user input between rows. If that input has set
            ' LoeschenAktiv to False, the loop shows a cancel notice and stops, keeping the
            ' updates already made.
            Application.DoEvents()
            If LoeschenAktiv = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Ersetzen wurde vom Benutzer abgebrochen!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0

                ASK()
                Exit For
            End If

            If MyRow.Cells("MAR").Value = True Then
                UPB.PerformStep()
                ANZ += 1

                ' The protocol line is added before the UPDATE runs. It is removed again below if
                ' the statement changes nothing.
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Die Kostenart im EKT '" & iBSStr(MyRow.Cells("TL_").Value).Trim & "/" & iBSStr(MyRow.Cells("NR_").Value).Trim & "' an Position '" & MyRow.Cells("DOZ").Value & "' wurde von '" & iBSStr(Tmp_KAA(0)).Trim & "' in '" & iBSStr(Tmp_KAN(0)).Trim & "' geändert."
                dtPROTO.Rows.Add(drPROTO)

                Using MyCmd As New Odbc.OdbcCommand
                    Try
                        MyCmd.Connection = cnnPGMKAIBS
                        MyCmd.Parameters.Clear()
                        ' Matching KA against the old number as well means a row whose cost type
                        ' is no longer the old one is left untouched. ODBC binds the "?" markers
                        ' by position, so the Add calls must stay in this order even though two
                        ' parameters share the name "KA".
                        MyCmd.CommandText = "UPDATE KABEKT SET KA = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ? AND KA = ?"
                        MyCmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = iBSStr(Tmp_KAN(0)).Trim
                        MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        MyCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        MyCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = iBSStr(MyRow.Cells("OZ_").Value)
                        MyCmd.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSStr(MyRow.Cells("TL_").Value)
                        MyCmd.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSStr(MyRow.Cells("NR_").Value)
                        MyCmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = iBSStr(Tmp_KAA(0)).Trim
                        MyCmd.CommandType = CommandType.Text
                        ' Zero affected rows means the EKT row was not found with the old cost
                        ' type. Its protocol line is dropped and it is not counted as changed.
                        If MyCmd.ExecuteNonQuery() = 0 Then
                            dtPROTO.Rows.Remove(drPROTO)
                            ANZ -= 1
                        End If
                    Catch ex As Exception
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = "Fehler beim Ersetzen der Kostenart bei dem EKT's '" & iBSStr(MyRow.Cells("TL_").Value).Trim & "/" & iBSStr(MyRow.Cells("NR_").Value).Trim & "' an Position '" & MyRow.Cells("DOZ").Value & "'!"
                        dtPROTO.Rows.Add(drPROTO)

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Ersetzen der Kostenart bei dem EKT's '" & iBSStr(MyRow.Cells("TL_").Value).Trim & "/" & iBSStr(MyRow.Cells("NR_").Value).Trim & "' an Position '" & MyRow.Cells("DOZ").Value & "'!")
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
                    End Try
                End Using
            End If
        Next

        ' The summary with the count of changed rows appears only if DollarStatus is 1 here. The
        ' cancel and error dialogs in the loop set it to 0 before calling ASK, so their outcome
        ' depends on what ASK leaves in it.
        If DollarStatus = 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & ANZ & "' EKT's geändert!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            ASK()
        End If

        ' Resets the progress display, the F7 caption and the cancel flag on every path that
        ' reaches the end of the loop, including a user cancel.
        L_PB_ANZ("AUS")
        F7.Text = "F7: Ende"
        LoeschenAktiv = False

        Dim SW As System.IO.StreamWriter
        Dim strFile As String
        ' The log path depends on TMPDIR and the user ID, e.g. user "MUE" gives TMPDIR &
        ' "\KA_ersetzen_EKT_MUE.txt". File.CreateText overwrites any earlier log for the same
        ' user.
        strFile = TMPDIR & "\KA_ersetzen_EKT_" & AppVar.BENUTZER & ".txt"
        SW = System.IO.File.CreateText(strFile)
        SW.Write("Protokoll der ersetzten Kostenarten:  am " & Date.Now & " von: " & AppVar.BENUTZERNAME & ControlChars.NewLine & ControlChars.NewLine)

        ' Writes every row currently in dtPROTO, each on its own CRLF-terminated line, below a
        ' header with the current time and the user name.
        For Each rowPROTO As DataRow In dtPROTO.Rows
            SW.Write(rowPROTO.Item("TEXT") & ControlChars.CrLf)
        Next

        SW.Close()
        Process.Start("notepad.exe", strFile)

        ' Reloads the EKT grid in the mode of the checked option box, "K" for CB_KA and "P" for
        ' CB_OZ. If neither is checked, the grid is not reloaded.
        If CB_KA.Checked = True Then
            L_HOLE_EKT("K")
        ElseIf CB_OZ.Checked = True Then
            L_HOLE_EKT("P")
        End If

        VerbindungsOffizier = "L_NR"
    End Sub

    ''' <summary>
    ''' Returns its results through the ByRef parameters _tlf and _tll, which start as "1" and stay
    ''' "1" when no KABTL row matches or the query throws. When a row exists, the first row's FAK
    ''' and LEI are converted with iBSDec and formatted with four decimals and group separators,
    ''' e.g. 1234.5 becomes "1,234.5000" under an English culture. _oz_ and _tl_ are only read.
    ''' </summary>
    Private Sub L_TL_LESEN(ByRef _oz_ As String, ByRef _tl_ As String, ByRef _tlf As String, ByRef _tll As String)
        _tlf = "1"
        _tll = "1"

        Using MyCmd As New Odbc.OdbcCommand
            MyCmd.Parameters.Clear()

            Try
                MyCmd.Connection = cnnPGMKAIBS
                MyCmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                MyCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                MyCmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz_
                ' The value passes through iBSInt before binding, so the TL text is sent in its
                ' integer form.
                MyCmd.Parameters.Add("NR", Odbc.OdbcType.Char).Value = iBSInt(_tl_)
                MyCmd.CommandType = CommandType.Text

                ' The result goes into the form-level dtKABTL, replacing whatever table it held
                ' before.
                daKABTL.SelectCommand = MyCmd
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)

                If dtKABTL.Rows.Count = 0 Then
                    _tlf = "1"
                    _tll = "1"
                    Exit Sub
                End If

                _tlf = iBSDec(dtKABTL.Rows(0).Item("FAK")).ToString("###,###,##0.0000")
                _tll = iBSDec(dtKABTL.Rows(0).Item("LEI")).ToString("###,###,##0.0000")
            Catch ex As Exception
                Dim MyFM As New Fehlermeldung(New StackTrace, ex, False)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' F2 only recomputes the sums through L_SUMME.
    ''' </summary>
    Private Sub F2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2.Click
        L_SUMME()
    End Sub
End Class
