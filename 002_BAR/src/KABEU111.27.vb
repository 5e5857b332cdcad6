' Part of the KABEU111 form, covering a cancel menu item, a stepping routine for six-character
' position addresses, loading a selection list from the KASGEW table and choosing a bidder through
' the GL address dialog. L_ADR_PLUS reads and rewrites the form-level Start_Adr and resets
' DollarStatus. L_HOLE_GW fills DD_GEW through the form's daKASGEW adapter and dtKASGEW table.
' B_BIETER_Click keeps Bieternummer and the H_BIETER field in step with the address the user
' picks. Database and dialog errors go to Fehlermeldung and are not passed on to the caller.
Imports GL

Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Initialisierungen"

#End Region

    ''' <summary>
    ''' The same menu item serves two purposes: while an import is marked active, a click only
    ''' clears Import_aktiv and leaves the form open, and only a click with no active import closes
    ''' the form.
    ''' </summary>
    Private Sub ITM_AB_Click(sender As Object, e As EventArgs) Handles ITM_AB.Click
        If Import_aktiv Then
            Import_aktiv = False
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Moves Start_Adr to the next address in a sequence laid out as four digits (Platz), one
    ''' letter and one digit (Straße). The digit goes up in steps of two until it reaches 8 or more.
    ''' After that the letter moves on and the digit starts again at 0, and after Z the Platz number
    ''' goes up by one and the letter starts again at A. On a letter outside A to Z, a message is
    ''' shown and Start_Adr is left as it was.
    ''' </summary>
    Public Sub L_ADR_PLUS()


        ' DollarStatus is 0 on both exits of this routine, both the normal step and the
        ' invalid-address path.
        DollarStatus = 0
        Dim DollarMerker As Integer = 2

        Dim Start_Platz As Integer
        Dim Start_Buchstabe As String
        Dim Start_Straße As Integer

        ' Start_Adr must hold at least six characters, or the Substring calls throw. For example,
        ' "0012A4" gives Platz 12, letter "A" and Straße 4.
        Start_Platz = iBSInt(Start_Adr.Substring(0, 4))
        Start_Buchstabe = iBSStr(Start_Adr.Substring(4, 1)).Trim
        Start_Straße = iBSInt(Start_Adr.Substring(5, 1))

        ' Straße below 8 only adds the step. For example, "0012A4" becomes "0012A6", and "0012A7"
        ' becomes "0012A9". The result is at most 9, so it still fits the one-digit slot that is
        ' appended to the first five characters.
        If Start_Straße < 8 Then
            Start_Straße = Start_Straße + DollarMerker
            Start_Adr = Start_Adr.Substring(0, 5) & Start_Straße
        Else
            ' At Straße 8 or more the letter moves on instead. Z wraps to A and carries one into
            ' Platz, so "0099Z8" becomes Platz 100 with letter A.
            If Start_Buchstabe = "Z" Then
                Start_Platz = Start_Platz + 1
                Start_Buchstabe = "A"
            Else
                ' The chain compares the trimmed letter exactly, so a lowercase or blank letter
                ' falls through to the error message at the end.
                If Start_Buchstabe = "A" Then
                    Start_Buchstabe = "B"
                Else
                    If Start_Buchstabe = "B" Then
                        Start_Buchstabe = "C"
                    Else
                        If Start_Buchstabe = "C" Then
                            Start_Buchstabe = "D"
                        Else
                            If Start_Buchstabe = "D" Then
                                Start_Buchstabe = "E"
                            Else
                                If Start_Buchstabe = "E" Then
                                    Start_Buchstabe = "F"
                                Else
                                    If Start_Buchstabe = "F" Then
                                        Start_Buchstabe = "G"
                                    Else
                                        If Start_Buchstabe = "G" Then
                                            Start_Buchstabe = "H"
                                        Else
                                            If Start_Buchstabe = "H" Then
                                                Start_Buchstabe = "I"
                                            Else
                                                If Start_Buchstabe = "I" Then
                                                    Start_Buchstabe = "J"
                                                Else
                                                    If Start_Buchstabe = "I" Then
                                                        Start_Buchstabe = "J"
                                                    Else
                                                        If Start_Buchstabe = "J" Then
                                                            Start_Buchstabe = "K"
                                                        Else
                                                            If Start_Buchstabe = "K" Then
                                                                Start_Buchstabe = "L"
                                                            Else
                                                                If Start_Buchstabe = "L" Then
                                                                    Start_Buchstabe = "M"
                                                                Else
                                                                    If Start_Buchstabe = "M" Then
                                                                        Start_Buchstabe = "N"
                                                                    Else
                                                                        If Start_Buchstabe = "N" Then
                                                                            Start_Buchstabe = "O"
                                                                        Else
                                                                            If Start_Buchstabe = "O" Then
                                                                                Start_Buchstabe = "P"
                                                                            Else
                                                                                If Start_Buchstabe = "P" Then
                                                                                    Start_Buchstabe = "Q"
                                                                                Else
                                                                                    If Start_Buchstabe = "Q" Then
                                                                                        Start_Buchstabe = "R"
                                                                                    Else
                                                                                        If Start_Buchstabe = "R" Then
                                                                                            Start_Buchstabe = "S"
                                                                                        Else
                                                                                            If Start_Buchstabe = "S" Then
                                                                                                Start_Buchstabe = "T"
                                                                                            Else
                                                                                                If Start_Buchstabe = "T" Then
                                                                                                    Start_Buchstabe = "U"
                                                                                                Else
                                                                                                    If Start_Buchstabe = "U" Then
                                                                                                        Start_Buchstabe = "V"
                                                                                                    Else
                                                                                                        If Start_Buchstabe = "V" Then
                                                                                                            Start_Buchstabe = "W"
                                                                                                        Else
                                                                                                            If Start_Buchstabe = "W" Then
                                                                                                                Start_Buchstabe = "X"
                                                                                                            Else
                                                                                                                If Start_Buchstabe = "X" Then
                                                                                                                    Start_Buchstabe = "Y"
                                                                                                                Else
                                                                                                                    If Start_Buchstabe = "Y" Then
                                                                                                                        Start_Buchstabe = "Z"
                                                                                                                    Else

                                                                                                                        ' No letter matched. ASKText is rebuilt from empty,
                                                                                                                        ' with the message in text slot T0, the other text
                                                                                                                        ' slots T1 to T5 cleared, OK in button slot B0 and
                                                                                                                        ' the other button slots cleared. BI is set to "W",
                                                                                                                        ' and the whole text is then passed to ASK.
                                                                                                                        ASKText = ""
                                                                                                                        PutItemID(ASKText, "T0", "Keine gültige Adresse '" & Start_Adr & "' gefunden!")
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
                                                                                                                        PutItemID(ASKText, "BI", "W")


                                                                                                                        DollarStatus = 0
                                                                                                                        ASK()
                                                                                                                        ' Leaving here skips the rebuild below, so Start_Adr
                                                                                                                        ' keeps the invalid value that the message quotes.
                                                                                                                        Exit Sub
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Assigning the Integer to a String converts it to its decimal text. The checks below
            ' pad it with zeros on the left to four characters. For example, 12 becomes "12" and
            ' then "0012".
            Dim Platz_P As String
            Platz_P = Start_Platz

            ' Text that already has four characters is kept as it is. Longer text, from a Platz of
            ' 10000 or more, is also kept without change, which makes the rebuilt address longer
            ' than six characters.
            If Platz_P.Length = 4 Then
            Else
                If Platz_P.Length = 3 Then
                    Platz_P = "0" & Platz_P
                Else
                    If Platz_P.Length = 2 Then
                        Platz_P = "00" & Platz_P
                    Else
                        If Platz_P.Length = 1 Then
                            Platz_P = "000" & Platz_P
                        End If
                    End If
                End If
            End If
            ' After a change of letter, the digit always starts again at "0". For example,
            ' "0012A8" becomes "0012B0", and "0099Z8" becomes "0100A0".
            Start_Adr = Platz_P & Start_Buchstabe & "0"

        End If
    End Sub

    ''' <summary>
    ''' Adds one DD_GEW entry per KASGEW row of company GW_FIRMA with type "P" and a number above
    ''' "0", in the form "NUMMER · BEZ1", with both parts trimmed.
    ''' </summary>
    Private Sub L_HOLE_GW()
        Dim OdbcCommand As New Odbc.OdbcCommand
        Try
            OdbcCommand.Parameters.Clear()
            OdbcCommand.Connection = cnnPGMKAIBS
            ' The ODBC placeholders are positional, so the three parameters below must be added in
            ' the same order as the question marks: FIRMA, TYP, NUMMER.
            OdbcCommand.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"
            OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            OdbcCommand.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "P"
            OdbcCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            OdbcCommand.CommandType = System.Data.CommandType.Text
            ' The form-level adapter gets this command and fills a new DataTable, so dtKASGEW
            ' holds only the rows of the latest call.
            daKASGEW.SelectCommand = OdbcCommand
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' If no rows are found, DD_GEW gets no entries and keeps its current colours.
            If dtKASGEW.Rows.Count = 0 Then
            Else
                ' Entries are appended to whatever DD_GEW already holds, so each further call adds
                ' the same rows again. The ORDER BY keeps them sorted by NUMMER.
                For i = 0 To dtKASGEW.Rows.Count - 1
                    Me.DD_GEW.Items.Add(iBSStr(dtKASGEW.Rows(i).Item("NUMMER")).Trim & " · " & iBSStr(dtKASGEW.Rows(i).Item("BEZ1")).Trim)
                Next i


                Me.DD_GEW.ForeColor = FARBE_ANZ_V
                Me.DD_GEW.BackColor = FARBE_ANZ_H
            End If
        Catch ex As Exception
            ' Any error is passed to Fehlermeldung and not rethrown, so the list may be left
            ' partly filled.
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' The command is disposed on every path, including after an error.
            If Not OdbcCommand Is Nothing Then
                OdbcCommand.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a bidder address in the GL address dialog. The choice is then checked
    ''' against GLADRES, and H_BIETER shows its NAME1 while Bieternummer takes its IDENT.
    ''' </summary>
    Private Sub B_BIETER_Click(sender As Object, e As EventArgs) Handles B_BIETER.Click
        ' While StartMerker is set, the click does nothing at all, and no dialog is opened.
        If StartMerker Then Exit Sub
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim MF As GL.GLADRESSEN = Nothing
        Try

            ' The dialog is set to return one selection, preselected on the current Bieternummer,
            ' with EinReiter empty.
            MF = New GL.GLADRESSEN
            MF.EinMitRueckgabe = True
            MF.EinRueckIDENT = Bieternummer
            MF.EinReiter = ""
            MF.EinMehrfachRueckgabe = False
            ' Cancelling the dialog leaves H_BIETER and Bieternummer unchanged.
            If MF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim OdbcCommand As New Odbc.OdbcCommand
                Try
                    OdbcCommand.Parameters.Clear()
                    OdbcCommand.Connection = cnnPGMDBIBS
                    OdbcCommand.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    ' The first column of the returned row is used as the IDENT key, and the same
                    ' value becomes Bieternummer further down.
                    OdbcCommand.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(MF.RueckdrGLADRES.ItemArray(0))
                    OdbcCommand.CommandType = System.Data.CommandType.Text
                    daGLADRES.SelectCommand = OdbcCommand
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)
                    ' If the IDENT no longer exists in GLADRES, a message is shown and the routine
                    ' leaves before the bidder fields are touched.
                    If dtGLADRES.Rows.Count = 0 Then
                        MessageBox.Show("Adresse nicht vorhanden.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    ' Exit Sub inside the nested Try still runs both Finally blocks, so the
                    ' command is disposed and the dialog is closed.
                    Exit Sub
                Finally
                    If Not OdbcCommand Is Nothing Then
                        OdbcCommand.Dispose()
                    End If
                End Try

                ' Both fields are set only after the lookup has succeeded, so a failed or empty
                ' lookup keeps the previous bidder on both.
                H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                Bieternummer = iBSInt(MF.RueckdrGLADRES.ItemArray(0))
            End If
        Catch ex As Exception
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The dialog is closed and disposed on every exit path, including the early Exit Sub
            ' statements and errors.
            If Not MF Is Nothing Then
                MF.Close()
                MF.Dispose()
            End If
        End Try
    End Sub


End Class
