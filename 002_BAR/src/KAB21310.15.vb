' Handles edits in the FOEIN grid, where each row holds up to five values WE1 to WE5, each
' followed by an operator column RZ1 to RZ5. Typing an operator at the end of a value cell moves
' that operator into the matching RZ cell, rewrites the value and moves focus to the next value
' cell; an "=" clicks the F8 button instead. Values that contain a digit-letter-digit sequence go
' to L_ME_AW first, and the shared DollarStatus it leaves behind decides whether the entry is
' kept. Operators typed straight into an RZ cell are checked, and an invalid one is rejected
' through the ASK popup built from ASKText.
Imports GL

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every cell change in FOEIN but only acts once the text is far enough along: a value
    ''' cell needs at least two characters ending in one of + - * / =, while an operator cell is
    ''' checked at once. All five WE/RZ pairs repeat the same steps, so a change to one branch
    ''' normally has to be made in the other four as well.
    ''' </summary>
    Private Sub FOEIN_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles FOEIN.CellChange

      ' Nothing happens unless KABME310_FNR is zero; while it is nonzero the grid edits like a
      ' plain grid, with no operator splitting and no focus jumps.
      If KABME310_FNR <> 0 Then Exit Sub

         Dim I As Integer
         Dim WTList As String
         Dim CalcCloseStatus As Boolean

         Try
            ' Reading the key throws when there is no active cell or column. The exception is
            ' swallowed and the handler leaves without touching any cell.
            If FOEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
         Catch ex As Exception
            Exit Sub
         Finally

         End Try

         ' CalcCloseStatus becomes True only for an entry ending in "="; at the end of each branch
         ' it selects clicking F8 over moving to the next cell.
         I = 0
         WTList = ""
         CalcCloseStatus = False

      ' F(6) Berechnung der Beträge-Spalte von WE1-WE5

      Select Case FOEIN.ActiveCell.Column.Key

         ' Example: typing "12.5+" gives I = 5 and a trailing "+". The prefix "12.5" goes through
         ' iBSDec and is written back as "12.500", RZ1 receives "+" and focus moves to WE2.
         Case "WE1"
            I = FOEIN.ActiveRow.Cells("WE1").Text.Length
            ' A single character, even a lone operator, is ignored, so at least one character
            ' always comes before the operator that triggers the split.
            If I > 1 Then
               ' Only the last character counts: an operator inside the text, as in "3-2",
               ' triggers nothing until another operator is appended at the end.
               If FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "+" Or FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "-" Or FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "*" Or FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "/" Or FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "=" Then

                  If FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1) = "=" Then
                     CalcCloseStatus = True
                  End If

                  ' The test holds when the text has a digit, an upper-case letter and another
                  ' digit in a row, such as "2X3+". Such text is kept as a string instead of being
                  ' parsed as a number.
                  If FOEIN.ActiveRow.Cells("WE1").Text Like "*#[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE1").Text Like "*##[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE1").Text Like "*###[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE1").Text Like "*####[A-Z]#*" Then
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE1").Text.Substring(0, I - 1)).Trim
                     ' L_ME_AW receives the trimmed text without its trailing operator and reports
                     ' its outcome through the shared DollarStatus.
                     Call L_ME_AW(WTList)
                     ' On a negative DollarStatus the cell is emptied and the handler stops before
                     ' RZ1 is written or focus moves, so the operator typed with the rejected
                     ' entry is lost too.
                     If DollarStatus < 0 Then
                        FOEIN.ActiveRow.Cells("WE1").Value = ""
                        Exit Sub
                     End If
                     ' The cell text is read again after L_ME_AW has run, so anything L_ME_AW did
                     ' to WTList is replaced by that text, trimmed and without the operator.
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE1").Text.Substring(0, I - 1)).Trim
                  Else
                     ' Plain numbers are stored with exactly three decimals: "7" becomes "7.000"
                     ' and ".5" becomes "0.500" because of the 0 before the point in the format.
                     ' The decimal separator follows the current culture.
                     WTList = iBSDec(FOEIN.ActiveRow.Cells("WE1").Text.Substring(0, I - 1)).ToString("##0.000")
                  End If

                  ' RZ1 must be filled before WE1 is overwritten, because the operator is read
                  ' from the end of the old WE1 text and WTList no longer contains it.
                  FOEIN.ActiveRow.Cells("RZ1").Value = FOEIN.ActiveRow.Cells("WE1").Text.Substring(I - 1, 1)
                  FOEIN.ActiveRow.Cells("WE1").Value = WTList

                  If CalcCloseStatus = True Then
                     ' With "=" the row counts as finished and the F8 button is clicked in code;
                     ' focus is not moved to another cell.
                     F8.PerformClick()
                  Else
                     ' Focus jumps straight to WE2 and skips RZ1, which already holds the
                     ' operator.
                     FOEIN.ActiveRow.Cells("WE2").Activate()
                  End If

               End If
            End If

         ' Runs when RZ1 is edited directly. Any text other than exactly one of + - * / = is
         ' rejected, which includes an emptied cell and an operator with spaces around it.
         Case "RZ1"
            If FOEIN.ActiveRow.Cells("RZ1").Text = "+" Or FOEIN.ActiveRow.Cells("RZ1").Text = "-" Or FOEIN.ActiveRow.Cells("RZ1").Text = "*" Or FOEIN.ActiveRow.Cells("RZ1").Text = "/" Or FOEIN.ActiveRow.Cells("RZ1").Text = "=" Then
               ' do nothing
            Else
               ' ASKText is rebuilt from scratch: T0 gets the message naming the bad input, B0 the
               ' caption "OK", the other T and B keys are set empty, and BI is set to "W".
               ASKText = ""
               PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen '" & FOEIN.ActiveRow.Cells("RZ1").Text & "' eingegeben!")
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

               ' DollarStatus is zeroed before ASK is called; this branch leaves right after the
               ' popup without reading it.
               DollarStatus = 0

               '== Popup Fehlermeldung ausgeben ==
               ASK()

               '== Fehlerhafte Eingabe im gridfeld löschen ==
               FOEIN.ActiveRow.Cells("RZ1").Value = ""
               ' No Activate call follows, so a rejected operator never moves the grid on to WE2.
               Exit Sub
            End If
            ' A valid operator typed here acts like one typed at the end of WE1: "=" clicks F8,
            ' any other operator moves to WE2.
            If FOEIN.ActiveRow.Cells("RZ1").Text = "=" Then
               CalcCloseStatus = True
            End If
            If CalcCloseStatus = True Then
               F8.PerformClick()
            Else
               FOEIN.ActiveRow.Cells("WE2").Activate()
            End If

         ' Same steps as WE1, with the operator going to RZ2 and focus moving on to WE3.
         Case "WE2"
            I = FOEIN.ActiveRow.Cells("WE2").Text.Length
            If I > 1 Then
               If FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "+" Or FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "-" Or FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "*" Or FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "/" Or FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "=" Then

                  If FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1) = "=" Then
                     CalcCloseStatus = True
                  End If

                  If FOEIN.ActiveRow.Cells("WE2").Text Like "*#[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE2").Text Like "*##[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE2").Text Like "*###[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE2").Text Like "*####[A-Z]#*" Then
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE2").Text.Substring(0, I - 1)).Trim
                     Call L_ME_AW(WTList)
                     If DollarStatus < 0 Then
                        FOEIN.ActiveRow.Cells("WE2").Value = ""
                        Exit Sub
                     End If
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE2").Text.Substring(0, I - 1)).Trim
                  Else
                     WTList = iBSDec(FOEIN.ActiveRow.Cells("WE2").Text.Substring(0, I - 1)).ToString("##0.000")
                  End If

                  FOEIN.ActiveRow.Cells("RZ2").Value = FOEIN.ActiveRow.Cells("WE2").Text.Substring(I - 1, 1)
                  FOEIN.ActiveRow.Cells("WE2").Value = WTList

                  If CalcCloseStatus = True Then
                     F8.PerformClick()
                  Else
                     FOEIN.ActiveRow.Cells("WE3").Activate()
                  End If

               End If
            End If

         ' Same check as RZ1; a valid operator other than "=" moves focus to WE3.
         Case "RZ2"
            If FOEIN.ActiveRow.Cells("RZ2").Text = "+" Or FOEIN.ActiveRow.Cells("RZ2").Text = "-" Or FOEIN.ActiveRow.Cells("RZ2").Text = "*" Or FOEIN.ActiveRow.Cells("RZ2").Text = "/" Or FOEIN.ActiveRow.Cells("RZ2").Text = "=" Then
               ' do nothing
            Else
               ASKText = ""
               PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen '" & FOEIN.ActiveRow.Cells("RZ2").Text & "' eingegeben!")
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

               '== Popup Fehlermeldung ausgeben ==
               ASK()

               '== Fehlerhafte Eingabe im gridfeld löschen ==
               FOEIN.ActiveRow.Cells("RZ2").Value = ""
               Exit Sub
            End If
            If FOEIN.ActiveRow.Cells("RZ2").Text = "=" Then
               CalcCloseStatus = True
            End If
            If CalcCloseStatus = True Then
               F8.PerformClick()
            Else
               FOEIN.ActiveRow.Cells("WE3").Activate()
            End If

         ' Third value: operator to RZ3, focus to WE4.
         Case "WE3"
            I = FOEIN.ActiveRow.Cells("WE3").Text.Length
            If I > 1 Then
               If FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "+" Or FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "-" Or FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "*" Or FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "/" Or FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "=" Then

                  If FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1) = "=" Then
                     CalcCloseStatus = True
                  End If

                  If FOEIN.ActiveRow.Cells("WE3").Text Like "*#[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE3").Text Like "*##[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE3").Text Like "*###[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE3").Text Like "*####[A-Z]#*" Then
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE3").Text.Substring(0, I - 1)).Trim
                     Call L_ME_AW(WTList)
                     If DollarStatus < 0 Then
                        FOEIN.ActiveRow.Cells("WE3").Value = ""
                        Exit Sub
                     End If
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE3").Text.Substring(0, I - 1)).Trim
                  Else
                     WTList = iBSDec(FOEIN.ActiveRow.Cells("WE3").Text.Substring(0, I - 1)).ToString("##0.000")
                  End If

                  FOEIN.ActiveRow.Cells("RZ3").Value = FOEIN.ActiveRow.Cells("WE3").Text.Substring(I - 1, 1)
                  FOEIN.ActiveRow.Cells("WE3").Value = WTList

                  If CalcCloseStatus = True Then
                     F8.PerformClick()
                  Else
                     FOEIN.ActiveRow.Cells("WE4").Activate()
                  End If

               End If
            End If

         ' Same check for RZ3; a valid operator other than "=" moves focus to WE4.
         Case "RZ3"
            If FOEIN.ActiveRow.Cells("RZ3").Text = "+" Or FOEIN.ActiveRow.Cells("RZ3").Text = "-" Or FOEIN.ActiveRow.Cells("RZ3").Text = "*" Or FOEIN.ActiveRow.Cells("RZ3").Text = "/" Or FOEIN.ActiveRow.Cells("RZ3").Text = "=" Then
               ' do nothing
            Else
               ASKText = ""
               PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen '" & FOEIN.ActiveRow.Cells("RZ3").Text & "' eingegeben!")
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

               '== Popup Fehlermeldung ausgeben ==
               ASK()

               '== Fehlerhafte Eingabe im gridfeld löschen ==
               FOEIN.ActiveRow.Cells("RZ3").Value = ""
               Exit Sub
            End If
            If FOEIN.ActiveRow.Cells("RZ3").Text = "=" Then
               CalcCloseStatus = True
            End If
            If CalcCloseStatus = True Then
               F8.PerformClick()
            Else
               FOEIN.ActiveRow.Cells("WE4").Activate()
            End If

         ' Fourth value: operator to RZ4, focus to WE5.
         Case "WE4"
            I = FOEIN.ActiveRow.Cells("WE4").Text.Length
            If I > 1 Then
               If FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "+" Or FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "-" Or FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "*" Or FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "/" Or FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "=" Then

                  If FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1) = "=" Then
                     CalcCloseStatus = True
                  End If

                  If FOEIN.ActiveRow.Cells("WE4").Text Like "*#[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE4").Text Like "*##[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE4").Text Like "*###[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE4").Text Like "*####[A-Z]#*" Then
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE4").Text.Substring(0, I - 1)).Trim
                     Call L_ME_AW(WTList)
                     If DollarStatus < 0 Then
                        FOEIN.ActiveRow.Cells("WE4").Value = ""
                        Exit Sub
                     End If
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE4").Text.Substring(0, I - 1)).Trim
                  Else
                     WTList = iBSDec(FOEIN.ActiveRow.Cells("WE4").Text.Substring(0, I - 1)).ToString("##0.000")
                  End If

                  FOEIN.ActiveRow.Cells("RZ4").Value = FOEIN.ActiveRow.Cells("WE4").Text.Substring(I - 1, 1)
                  FOEIN.ActiveRow.Cells("WE4").Value = WTList

                  If CalcCloseStatus = True Then
                     F8.PerformClick()
                  Else
                     FOEIN.ActiveRow.Cells("WE5").Activate()
                  End If

               End If
            End If

         ' Same check for RZ4; a valid operator other than "=" moves focus to WE5.
         Case "RZ4"
            If FOEIN.ActiveRow.Cells("RZ4").Text = "+" Or FOEIN.ActiveRow.Cells("RZ4").Text = "-" Or FOEIN.ActiveRow.Cells("RZ4").Text = "*" Or FOEIN.ActiveRow.Cells("RZ4").Text = "/" Or FOEIN.ActiveRow.Cells("RZ4").Text = "=" Then
               ' do nothing
            Else
               ASKText = ""
               PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen '" & FOEIN.ActiveRow.Cells("RZ4").Text & "' eingegeben!")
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

               '== Popup Fehlermeldung ausgeben ==
               ASK()

               '== Fehlerhafte Eingabe im gridfeld löschen ==
               FOEIN.ActiveRow.Cells("RZ4").Value = ""
               Exit Sub
            End If
            If FOEIN.ActiveRow.Cells("RZ4").Text = "=" Then
               CalcCloseStatus = True
            End If
            If CalcCloseStatus = True Then
               F8.PerformClick()
            Else
               FOEIN.ActiveRow.Cells("WE5").Activate()
            End If

         ' Last value of the row. An operator other than "=" leaves this cell for the start of a
         ' row instead of moving right.
         Case "WE5"
            I = FOEIN.ActiveRow.Cells("WE5").Text.Length
            If I > 1 Then
               If FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "+" Or FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "-" Or FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "*" Or FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "/" Or FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "=" Then

                  If FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1) = "=" Then
                     CalcCloseStatus = True
                  End If

                  If FOEIN.ActiveRow.Cells("WE5").Text Like "*#[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE5").Text Like "*##[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE5").Text Like "*###[A-Z]#*" Or FOEIN.ActiveRow.Cells("WE5").Text Like "*####[A-Z]#*" Then
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE5").Text.Substring(0, I - 1)).Trim
                     Call L_ME_AW(WTList)
                     If DollarStatus < 0 Then
                        FOEIN.ActiveRow.Cells("WE5").Value = ""
                        Exit Sub
                     End If
                     WTList = iBSStr(FOEIN.ActiveRow.Cells("WE5").Text.Substring(0, I - 1)).Trim
                  Else
                     WTList = iBSDec(FOEIN.ActiveRow.Cells("WE5").Text.Substring(0, I - 1)).ToString("##0.000")
                  End If

                  FOEIN.ActiveRow.Cells("RZ5").Value = FOEIN.ActiveRow.Cells("WE5").Text.Substring(I - 1, 1)
                  FOEIN.ActiveRow.Cells("WE5").Value = WTList

                  If CalcCloseStatus = True Then
                     F8.PerformClick()
                  Else
                     ' Runs the grid action with numeric value 1, both key-state flags False. WE1
                     ' is then activated on whichever row is active afterwards, so input carries
                     ' on at the first value column.
                     FOEIN.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                     FOEIN.ActiveRow.Cells("WE1").Activate()
                  End If

               End If
            End If

         ' Unlike RZ1 to RZ4, a valid operator other than "=" triggers nothing further here, so
         ' focus stays in RZ5.
         Case "RZ5"
            If FOEIN.ActiveRow.Cells("RZ5").Text = "+" Or FOEIN.ActiveRow.Cells("RZ5").Text = "-" Or FOEIN.ActiveRow.Cells("RZ5").Text = "*" Or FOEIN.ActiveRow.Cells("RZ5").Text = "/" Or FOEIN.ActiveRow.Cells("RZ5").Text = "=" Then
               ' do nothing
            Else
               ASKText = ""
               PutItemID(ASKText, "T0", "Sie haben ein falsches Rechenzeichen '" & FOEIN.ActiveRow.Cells("RZ5").Text & "' eingegeben!")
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

               '== Popup Fehlermeldung ausgeben ==
               ASK()

               '== Fehlerhafte Eingabe im gridfeld löschen ==
               FOEIN.ActiveRow.Cells("RZ5").Value = ""
               Exit Sub
            End If
            If FOEIN.ActiveRow.Cells("RZ5").Text = "=" Then
               CalcCloseStatus = True
            End If
            ' Only "=" has an effect in RZ5: it clicks F8 just as an "=" typed at the end of WE5
            ' does.
            If CalcCloseStatus = True Then
               F8.PerformClick()
            End If

      End Select

   End Sub

End Class
