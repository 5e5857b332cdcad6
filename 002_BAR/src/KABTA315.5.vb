' Manages editing of the MEEIN grid on this form. While an EIN cell is being edited, it caps the
' text length by row type and shows the remaining characters in the status bar. When a cell leaves
' edit mode, it colours the cell, zero-pads the number columns, checks the KZ_ row flag, and
' either collects comment text into dtKOM and the TSDD_KOM dropdown or evaluates the calculation
' text. The calculation results go into HIL, or into ERG and GP_ followed by L_BLASUM. All
' messages are built in the shared ASKText with PutItemID and shown by ASK, with DollarStatus set
' to 0 beforehand.
Imports GL

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on each change while a MEEIN cell is in edit mode, but acts only on the EIN column.
    ''' </summary>
    Private Sub MEEIN_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles MEEIN.CellChange
        Select Case Me.MEEIN.ActiveCell.Column.Key
            Case "EIN"
                Try
                    ' A leading "*" typed into EIN makes the row a comment row: the flag moves to
                    ' KZ_ and EIN is emptied. On empty text Substring(0, 1) throws, and the empty
                    ' Catch ignores that case.
                    If Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, 1) = "*" Then
                        Me.MEEIN.ActiveRow.Cells("KZ_").Value = "*"
                        Me.MEEIN.ActiveRow.Cells("EIN").Value = ""
                    End If
                Catch ex As Exception

                End Try

                'Kommentar
                If iBSStr(Me.MEEIN.ActiveRow.Cells("KZ_").Value).Trim = "*" Then
                    ' Comment rows keep at most 56 characters. For example, a 57th character shows
                    ' the warning and then cuts the text back to its first 56.
                    If Me.MEEIN.ActiveCell.Text.Length > 56 Then
                        ' ASKText is emptied and then filled item by item (text lines T0–T5,
                        ' buttons B0–B5 and BI) before ASK shows it.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie können als Kommentar nur maximal '56' Zeichen eingeben (REB Kompatibilität)!")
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
                        Me.MEEIN.ActiveRow.Cells("EIN").Value = Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, 56)
                    End If
                    ' The status bar counts down from 56. For example, 20 typed characters gives
                    ' "noch 36" with "20 Zeichen bisher".
                    Me.iBS_SetStatusText("Es können noch " & 56 - Me.MEEIN.ActiveCell.Text.Length & " Zeichen eingegeben werden [" & Me.MEEIN.ActiveCell.Text.Length & " Zeichen bisher].")
                    'Rechenansatz
                Else
                    ' Any row not flagged "*" is treated as a calculation row and may hold up to
                    ' 228 characters.
                    If Me.MEEIN.ActiveCell.Text.Length > 228 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie können als Rechenansatz nur maximal '228 = 6 Zeilen a 38' Zeichen eingeben (REB Kompatibilität)!")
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
                        ' If the text is shorter than 228 characters, Substring throws and the
                        ' cell is cleared.
                        Try
                            Me.MEEIN.ActiveRow.Cells("EIN").Value = Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, 228)
                        Catch ex As Exception
                            Me.MEEIN.ActiveRow.Cells("EIN").Value = ""
                        End Try
                    End If
                    ' The same countdown as for comments, but measured against 228.
                    Me.iBS_SetStatusText("Es können noch " & 228 - Me.MEEIN.ActiveCell.Text.Length & " Zeichen eingegeben werden [" & Me.MEEIN.ActiveCell.Text.Length & " Zeichen bisher].")
                End If
        End Select


    End Sub


    ''' <summary>
    ''' Finishes a MEEIN edit: it restores the display colours and then checks, formats or evaluates
    ''' the value according to the column.
    ''' </summary>
    Private Sub MEEIN_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles MEEIN.BeforeExitEditMode
        ' When KeineEvents is set, this one exit is skipped and the flag is cleared, so the next
        ' exit is processed normally.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        Try
            ' If there is no active cell, the exception path leaves the handler, as does a missing
            ' column key.
            If Me.MEEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try
        Dim ST1 As String = ""

        Select Case Me.MEEIN.ActiveCell.Column.Key
            Case "ST5"
                ' The display colours FARBE_ANZ_V/FARBE_ANZ_H are restored on the cell before its
                ' value is formatted.
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                ' The value is left-padded with zeros up to G_OZST5 characters. For example, with
                ' a width of 3, "7" becomes "007". Longer text stays unchanged, and an empty cell
                ' stays empty.
                Do While ST1.Length < G_OZST5
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            Case "ST4"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                Do While ST1.Length < G_OZST4
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            Case "ST3"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                Do While ST1.Length < G_OZST3
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            Case "ST2"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                Do While ST1.Length < G_OZST2
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            Case "ST1"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                Do While ST1.Length < G_OZST1
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            Case "POS"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ST1 = Me.MEEIN.ActiveCell.Text
                If ST1 = "" Then Exit Select
                Do While ST1.Length < G_OZPOS
                    ST1 = "0" & ST1
                Loop
                Me.MEEIN.ActiveCell.Value = ST1
            ' IND only gets its colours restored; its value is not changed.
            Case "IND"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
            Case "KZ_"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                ' An empty flag marks a normal calculation row, so nothing is cleared.
                If Me.MEEIN.ActiveCell.Text = "" Then
                ElseIf Me.MEEIN.ActiveCell.Text = "H" Then
                    ' "H" rows are auxiliary calculations, so their price cells are emptied; their
                    ' result later goes to HIL.
                    Me.MEEIN.ActiveRow.Cells("EP_").Value = ""
                    Me.MEEIN.ActiveRow.Cells("GP_").Value = ""
                ElseIf Me.MEEIN.ActiveCell.Text = "*" Then
                    ' Comment rows carry no results or prices, so all four value cells are
                    ' emptied.
                    Me.MEEIN.ActiveRow.Cells("ERG").Value = ""
                    Me.MEEIN.ActiveRow.Cells("HIL").Value = ""
                    Me.MEEIN.ActiveRow.Cells("EP_").Value = ""
                    Me.MEEIN.ActiveRow.Cells("GP_").Value = ""
                Else
                    ' Any other flag is rejected: a warning is shown, the cell is emptied, and
                    ' e.Cancel keeps the grid in edit mode on this cell.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das eingegebene Kennzeichen '" & Me.MEEIN.ActiveCell.Value & "' existiert nicht!")
                    PutItemID(ASKText, "T1", "Entweder keine Eingabe (Normale Rechenzeile) oder 'H' (Hilfsrechnung) oder '*' (Kommentar)!")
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
                    Me.MEEIN.ActiveCell.Value = ""
                    e.Cancel = True
                End If
            Case "EIN"
                Me.MEEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                Me.MEEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
                If iBSStr(Me.MEEIN.ActiveRow.Cells("KZ_").Value).Trim = "*" Then
                    ' The comment is cut to 56 characters here as well, before it is stored in the
                    ' comment list.
                    If Me.MEEIN.ActiveRow.Cells("EIN").Text.Length > 56 Then Me.MEEIN.ActiveRow.Cells("EIN").Value = Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, 56)
                    Dim lKommentarFound As Boolean = False
                    ' A linear search compares the stored KOM values with the trimmed text, so
                    ' each comment is added to dtKOM only once.
                    For Each row As DataRow In Me.dtKOM.Rows
                        If row.Item("KOM") = iBSStr(Me.MEEIN.ActiveRow.Cells("EIN").Text).Trim Then
                            lKommentarFound = True
                            Exit For
                        End If
                    Next
                    If lKommentarFound = False Then
                        Me.dtKOM.Rows.Add(iBSStr(Me.MEEIN.ActiveRow.Cells("EIN").Text).Trim)
                    End If
                    ' The dropdown is cleared and rebuilt from the sorted view, so its items stay
                    ' in ascending order and include the new comment.
                    Me.dtKOM.DefaultView.Sort = "KOM ASC"
                    Me.TSDD_KOM.DropDownItems.Clear()
                    For i As Integer = 0 To Me.dtKOM.DefaultView.Count - 1
                        Me.TSDD_KOM.DropDownItems.Add(Me.dtKOM.DefaultView(i)("KOM"))
                    Next
                    ' Comment rows are never evaluated, so the handler stops here for them.
                    Exit Select
                ElseIf Me.MEEIN.ActiveRow.Cells("EIN").Text.Length > 228 Then
                    ' Over-long calculation text is cut to 228 characters and then still
                    ' evaluated.
                    Me.MEEIN.ActiveRow.Cells("EIN").Value = Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, 228)
                ElseIf Me.MEEIN.ActiveRow.Cells("EIN").Text = "" Then
                    ' An empty calculation leaves the existing result cells untouched.
                    Exit Select
                End If

                Dim NameIndex As Integer = 10 + Me.MEEIN.ActiveRow.Cells("EIN").Text.IndexOf("+") + Me.MEEIN.ActiveRow.Cells("EIN").Text.IndexOf("-") + Me.MEEIN.ActiveRow.Cells("EIN").Text.IndexOf("*") + Me.MEEIN.ActiveRow.Cells("EIN").Text.IndexOf("/")

                ' If "=" appears after the first position, the last character is dropped. For
                ' example, "2*3=" is evaluated as "2*3".
                If Me.MEEIN.ActiveRow.Cells("EIN").Text.IndexOf("=") > 0 Then
                    Me.MEEIN.ActiveRow.Cells("EIN").Value = Me.MEEIN.ActiveRow.Cells("EIN").Text.Substring(0, Me.MEEIN.ActiveRow.Cells("EIN").Text.Length - 1)
                End If
                Dim Erg As Decimal

                ' A fresh rechnen instance is created for each evaluation and stored in rechner1;
                ' GRADEINGABEN is passed along to Eval.
                Me.rechner1 = New rechnen()
                Try
                    ' The result is rounded to 3 decimals with halves away from zero. For example,
                    ' 2.0005 becomes 2.001.
                    Erg = Math.Round(Me.rechner1.Eval(Me.MEEIN.ActiveRow.Cells("EIN").Text, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                    Erg = Math.Round(Erg, 3, MidpointRounding.AwayFromZero)
                    ' "H" rows write their result only to HIL. Other rows write ERG and compute
                    ' GP_ = ERG × EP_ rounded to 2 decimals (e.g. 2.5 × 3.99 = 9.975 → 9.98), then
                    ' call L_BLASUM.
                    If Me.MEEIN.ActiveRow.Cells("KZ_").Text = "H" Then
                        ' The format gives three fixed decimals with group separators from the
                        ' current culture, e.g. 1234.5 → "1,234.500" under an English culture.
                        Me.MEEIN.ActiveRow.Cells("HIL").Value = Erg.ToString("###,###,##0.000")
                    Else
                        Me.MEEIN.ActiveRow.Cells("ERG").Value = Erg.ToString("###,###,##0.000")
                        Me.MEEIN.ActiveRow.Cells("GP_").Value = Math.Round(Erg * iBSDec(Me.MEEIN.ActiveRow.Cells("EP_").Text), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        L_BLASUM()
                    End If
                Catch ex As Exception
                    ' If Eval or the formatting fails, the expression is shown back to the user,
                    ' and e.Cancel keeps the cell in edit mode so it can be corrected.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                    PutItemID(ASKText, "T1", Me.MEEIN.ActiveRow.Cells("EIN").Text)
                    PutItemID(ASKText, "T2", "Bitte überprüfen!")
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
                    e.Cancel = True
                    Exit Sub
                End Try
            Case Else
        End Select
    End Sub

End Class
