' Event handlers for the EKSAM grid of the KABEN220 form. When a cell is activated, the handler
' saves the current KA_ value in the field EKSAM_KA. When editing ends, the handler checks or
' reformats the edited cell according to its column key. A rejected KA_ entry is reset to the
' saved EKSAM_KA value, so the activation handler must run before the edit. The formula columns
' RAF and RAL are normalized and evaluated by a fresh rechnen instance, and the result goes to FAK
' or LEI. Messages are passed as PutItemID items in BAR_Global.ASKText and shown by BAR_Subs.ASK.
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Improved code"

    ''' <summary>
    ''' Saves the KA_ value as it stood before editing, so AfterExitEditMode can put it back if
    ''' L_PRUEF_KA rejects the new code.
    ''' </summary>
    Private Sub EKSAM_AfterCellActivate(sender As Object, e As EventArgs) Handles EKSAM.AfterCellActivate
        Try
            ' If there is no active cell, reading the key throws, and the Catch leaves quietly. In
            ' VB an empty key string also equals Nothing, so an empty key exits too.
            If Me.EKSAM.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try
        Select Case Me.EKSAM.ActiveCell.Column.Key
            Case "KA_"
                EKSAM_KA = GL.iBSStr(Me.EKSAM.ActiveCell.Value).Trim
        End Select
    End Sub

    ''' <summary>
    ''' Runs once the user leaves a cell. Each column key gets its own check or format, and BEZ and
    ''' ME_ get none.
    ''' </summary>
    Private Sub EKSAM_AfterExitEditMode(sender As Object, e As EventArgs) Handles EKSAM.AfterExitEditMode
        Select Case Me.EKSAM.ActiveCell.Column.Key
            Case "BEZ"
            Case "ME_"
            Case "KA_"
                L_PRUEF_KA(GL.iBSStr(Me.EKSAM.ActiveRow.Cells("KA_").Value).Trim)
                ' The KA_ check is read back through BAR_Global.DollarStatus. Nothing means
                ' accepted, and then row 0 of BAR_Global.dtKABKOA supplies the KAB text.
                If BAR_Global.DollarStatus = Nothing Then
                    Me.EKSAM.ActiveRow.Cells("KAB").Value = GL.iBSStr(BAR_Global.dtKABKOA.Rows(0)("BEZ")).Trim
                Else
                    ' On rejection the value saved at activation is put back, and the KAB cell is
                    ' left as it was.
                    Me.EKSAM.ActiveCell.Value = EKSAM_KA
                    Exit Sub
                End If
            Case "STD"
                ' STD and ART "B" exclude each other. A nonzero STD on such a row is refused, and
                ' the cursor moves to KOS.
                If GL.iBSDec(Me.EKSAM.ActiveRow.Cells("STD").Value) <> 0 And GL.iBSStr(Me.EKSAM.ActiveRow.Cells("ART").Value).Trim = "B" Then
                    ' Only T0 and B0 carry text, and every other slot is set empty. DollarStatus
                    ' is cleared before ASK is called.
                    BAR_Global.ASKText = "" : PutItemID(BAR_Global.ASKText, "T0", "In diesem EKT können nur Beträge eingegeben werden!") : PutItemID(BAR_Global.ASKText, "T1", "") : PutItemID(BAR_Global.ASKText, "T2", "") : PutItemID(BAR_Global.ASKText, "T3", "") : PutItemID(BAR_Global.ASKText, "T4", "") : PutItemID(BAR_Global.ASKText, "T5", "") : PutItemID(BAR_Global.ASKText, "B0", "OK") : PutItemID(BAR_Global.ASKText, "B1", "") : PutItemID(BAR_Global.ASKText, "B2", "") : PutItemID(BAR_Global.ASKText, "B3", "") : PutItemID(BAR_Global.ASKText, "B4", "") : PutItemID(BAR_Global.ASKText, "B5", "") : PutItemID(BAR_Global.ASKText, "BI", "W") : BAR_Global.DollarStatus = Nothing : BAR_Subs.ASK()
                    Me.EKSAM.ActiveRow.Cells("KOS").Activated = True
                    Me.EKSAM.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    ' The STD cell is cleared only after KOS has been activated and put into edit
                    ' mode.
                    Me.EKSAM.ActiveRow.Cells("STD").Value = ""
                    Exit Sub
                Else
                    ' An accepted value is rewritten with four decimals and group separators. For
                    ' example, 1234,5 becomes 1.234,5000 where the comma is the decimal sign.
                    If Me.EKSAM.ActiveRow.Cells("STD").Value <> "" Then Me.EKSAM.ActiveRow.Cells("STD").Value = GL.iBSDec(Me.EKSAM.ActiveRow.Cells("STD").Value).ToString("###,###,##0.0000")
                End If
            Case "KOS"
                ' This mirrors the STD rule. On rows with ART "S", a nonzero KOS is refused, and
                ' focus moves to STD.
                If GL.iBSDec(Me.EKSAM.ActiveRow.Cells("KOS").Value) <> 0 And GL.iBSStr(Me.EKSAM.ActiveRow.Cells("ART").Value).Trim = "S" Then
                    BAR_Global.ASKText = "" : PutItemID(BAR_Global.ASKText, "T0", "In diesem EKT können nur Stundenanansätze eingegeben werden!") : PutItemID(BAR_Global.ASKText, "T1", "") : PutItemID(BAR_Global.ASKText, "T2", "") : PutItemID(BAR_Global.ASKText, "T3", "") : PutItemID(BAR_Global.ASKText, "T4", "") : PutItemID(BAR_Global.ASKText, "T5", "") : PutItemID(BAR_Global.ASKText, "B0", "OK") : PutItemID(BAR_Global.ASKText, "B1", "") : PutItemID(BAR_Global.ASKText, "B2", "") : PutItemID(BAR_Global.ASKText, "B3", "") : PutItemID(BAR_Global.ASKText, "B4", "") : PutItemID(BAR_Global.ASKText, "B5", "") : PutItemID(BAR_Global.ASKText, "BI", "W") : BAR_Global.DollarStatus = Nothing : BAR_Subs.ASK()
                    Me.EKSAM.ActiveRow.Cells("STD").Activated = True
                    Me.EKSAM.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                    Me.EKSAM.ActiveRow.Cells("KOS").Value = ""
                    Exit Sub
                Else
                    ' KOS keeps two decimals, while STD and KOF keep four.
                    If Me.EKSAM.ActiveRow.Cells("KOS").Value <> "" Then Me.EKSAM.ActiveRow.Cells("KOS").Value = GL.iBSDec(Me.EKSAM.ActiveRow.Cells("KOS").Value).ToString("###,###,##0.00")
                End If
            Case "KOF"
                If Me.EKSAM.ActiveRow.Cells("KOF").Value <> "" Then Me.EKSAM.ActiveRow.Cells("KOF").Value = GL.iBSDec(Me.EKSAM.ActiveRow.Cells("KOF").Value).ToString("###,###,##0.0000")
            Case "RAF"
                ' Points become commas, so "2.5" and "2,5" are read the same way. The rest of the
                ' code takes the comma as the decimal sign.
                Dim RECHENANSATZ As String = GL.iBSStr(Me.EKSAM.ActiveCell.Value).Trim.Replace(".", ",")
                If RECHENANSATZ <> "" Then
                    ' A bare leading fraction gets a zero. For example, ",5*,25" first becomes
                    ' "0,5*,25" here, and the replacements below make it "0,5*0,25".
                    If RECHENANSATZ.Substring(0, 1) = "," Then RECHENANSATZ = "0" & RECHENANSATZ
                    Dim SB As System.Text.StringBuilder = New System.Text.StringBuilder()
                    SB.Append(RECHENANSATZ)
                    SB.Replace("+,", "+0,")
                    SB.Replace("-,", "-0,")
                    SB.Replace("*,", "*0,")
                    SB.Replace("/,", "/0,")
                    SB.Replace(":,", ":0,")
                    SB.Replace("(,", "(0,")
                    SB.Replace("),", ")0,")
                    RECHENANSATZ = SB.ToString()
                End If
                ' PTEXT keeps the space-separated tokens of the normalized text. The first token
                ' is the formula, and the second, if present, is a remark.
                Dim PTEXT() As String = RECHENANSATZ.Split(" ")

                Dim ZTEXT As String = ""
                Dim Ergebnis As Decimal = 1
                rechner1 = New rechnen

                ' An empty formula sets the factor to 1, and nothing is evaluated.
                If RECHENANSATZ = "" Then
                    Me.EKSAM.ActiveRow.Cells("FAK").Value = Ergebnis
                Else
                    Dim PTEXT1() As String = RECHENANSATZ.Split(" ")
                    Try
                        'Hat der Rechenansatz einen Kommentar?
                        Dim intKommentar As Integer = PTEXT1(0).IndexOf("=")
                        ' Text after "=" in the formula token is cut off before evaluation. An "="
                        ' in the first position is not cut, so the whole token is evaluated.
                        If intKommentar > 0 Then
                            Dim PTEXTArray() As String = PTEXT1(0).Split("=")
                            PTEXT1(0) = PTEXTArray(0)
                        End If
                        ' The result is rounded to four places, with halves away from zero. For
                        ' example, 2,00005 becomes 2,0001. If Eval throws, FAK keeps its old
                        ' value.
                        Ergebnis = Math.Round(rechner1.Eval(PTEXT1(0), BAR_Global.GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        Me.EKSAM.ActiveRow.Cells("FAK").Value = Ergebnis
                        ' The full first token, including any "=" part, is restored before it is
                        ' passed to L_ANZ_YY.
                        PTEXT1(0) = PTEXT(0)
                        Call L_ANZ_YY(PTEXT1(0), Ergebnis, ZTEXT)
                        ' If L_ANZ_YY leaves ZTEXT empty, the normalized text is written back.
                        If ZTEXT = "" Then
                            Me.EKSAM.ActiveRow.Cells("RAF").Value = RECHENANSATZ
                        Else
                            Try
                                ' Only the second token is appended, and any later tokens are
                                ' dropped. With no second token, the index fails and ZTEXT is
                                ' written alone.
                                Me.EKSAM.ActiveRow.Cells("RAF").Value = ZTEXT & " " & PTEXT1(1)
                            Catch ex As Exception
                                Me.EKSAM.ActiveRow.Cells("RAF").Value = ZTEXT
                            End Try
                        End If
                    Catch ex As Exception
                        ' T2 shows the formula token. If the failure came from Eval, that token
                        ' has already had its "=" part cut off.
                        BAR_Global.ASKText = "" : PutItemID(BAR_Global.ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!") : PutItemID(BAR_Global.ASKText, "T1", "") : PutItemID(BAR_Global.ASKText, "T2", PTEXT1(0)) : PutItemID(BAR_Global.ASKText, "T3", "") : PutItemID(BAR_Global.ASKText, "T4", "") : PutItemID(BAR_Global.ASKText, "T5", "") : PutItemID(BAR_Global.ASKText, "B0", "OK") : PutItemID(BAR_Global.ASKText, "B1", "") : PutItemID(BAR_Global.ASKText, "B2", "") : PutItemID(BAR_Global.ASKText, "B3", "") : PutItemID(BAR_Global.ASKText, "B4", "") : PutItemID(BAR_Global.ASKText, "B5", "") : PutItemID(BAR_Global.ASKText, "BI", "W") : BAR_Global.DollarStatus = Nothing : BAR_Subs.ASK()
                        ' The user is sent back into the RAF cell to correct the formula.
                        Me.EKSAM.ActiveRow.Cells("RAF").Activated = True
                        Me.EKSAM.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                        Exit Sub
                    End Try
                End If
            Case "RAL"
                ' RAL follows the same steps as RAF, but its result is written to LEI instead of
                ' FAK.
                Dim RECHENANSATZ As String = GL.iBSStr(Me.EKSAM.ActiveCell.Value).Trim.Replace(".", ",")
                If RECHENANSATZ <> "" Then
                    If RECHENANSATZ.Substring(0, 1) = "," Then RECHENANSATZ = "0" & RECHENANSATZ
                    Dim SB As System.Text.StringBuilder = New System.Text.StringBuilder()
                    SB.Append(RECHENANSATZ)
                    SB.Replace("+,", "+0,")
                    SB.Replace("-,", "-0,")
                    SB.Replace("*,", "*0,")
                    SB.Replace("/,", "/0,")
                    SB.Replace(":,", ":0,")
                    SB.Replace("(,", "(0,")
                    SB.Replace("),", ")0,")
                    RECHENANSATZ = SB.ToString()
                End If
                Dim PTEXT() As String = RECHENANSATZ.Split(" ")

                Dim ZTEXT As String = ""
                Dim Ergebnis As Decimal = 1
                rechner1 = New rechnen

                If RECHENANSATZ = "" Then
                    Me.EKSAM.ActiveRow.Cells("LEI").Value = Ergebnis
                Else
                    Dim PTEXT1() As String = RECHENANSATZ.Split(" ")
                    Try
                        'Hat der Rechenansatz einen Kommentar?
                        Dim intKommentar As Integer = PTEXT1(0).IndexOf("=")
                        If intKommentar > 0 Then
                            Dim PTEXTArray() As String = PTEXT1(0).Split("=")
                            PTEXT1(0) = PTEXTArray(0)
                        End If
                        ' This uses the same evaluation and rounding as RAF, so a failure here
                        ' also leaves LEI unchanged.
                        Ergebnis = Math.Round(rechner1.Eval(PTEXT1(0), BAR_Global.GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        Me.EKSAM.ActiveRow.Cells("LEI").Value = Ergebnis
                        PTEXT1(0) = PTEXT(0)
                        ' Same as RAF: an empty ZTEXT writes back the normalized text, and
                        ' otherwise ZTEXT is written with the first remark token.
                        Call L_ANZ_YY(PTEXT1(0), Ergebnis, ZTEXT)
                        If ZTEXT = "" Then
                            Me.EKSAM.ActiveRow.Cells("RAL").Value = RECHENANSATZ
                        Else
                            Try
                                Me.EKSAM.ActiveRow.Cells("RAL").Value = ZTEXT & " " & PTEXT1(1)
                            Catch ex As Exception
                                Me.EKSAM.ActiveRow.Cells("RAL").Value = ZTEXT
                            End Try
                        End If
                    Catch ex As Exception
                        BAR_Global.ASKText = "" : PutItemID(BAR_Global.ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!") : PutItemID(BAR_Global.ASKText, "T1", "") : PutItemID(BAR_Global.ASKText, "T2", PTEXT1(0)) : PutItemID(BAR_Global.ASKText, "T3", "") : PutItemID(BAR_Global.ASKText, "T4", "") : PutItemID(BAR_Global.ASKText, "T5", "") : PutItemID(BAR_Global.ASKText, "B0", "OK") : PutItemID(BAR_Global.ASKText, "B1", "") : PutItemID(BAR_Global.ASKText, "B2", "") : PutItemID(BAR_Global.ASKText, "B3", "") : PutItemID(BAR_Global.ASKText, "B4", "") : PutItemID(BAR_Global.ASKText, "B5", "") : PutItemID(BAR_Global.ASKText, "BI", "W") : BAR_Global.DollarStatus = Nothing : BAR_Subs.ASK()
                        ' On an evaluation error, focus returns to RAL for correction, and the
                        ' handler exits.
                        Me.EKSAM.ActiveRow.Cells("RAL").Activated = True
                        Me.EKSAM.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                        Exit Sub
                    End Try
                End If
        End Select
    End Sub

#End Region

End Class
