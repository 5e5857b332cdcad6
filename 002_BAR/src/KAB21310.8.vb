' Walks the rows of the FOEIN grid and builds a result in the shared field ERG. KABME310_FNR picks
' the formula: 21 sums straight-line distances, 22 sums trapezoids of a closed polygon, 23, 25, 52
' and 54 add up sections between ascending stations, and 56 is a plain running sum. The value 0
' hands everything to L_RECHNEN_00. A first pass sets LetzteAdresse, and a second pass reads each
' row's WE1 to WE5 texts, rewrites them through L_ME_AW and keeps the previous row's points in
' locals, with EZ1 counting rows in the current run. Errors and subtotals go to the user through
' ASK after ASKText is filled with PutItemID, and unless f5f8 is "F8" the grid's WE2 cell is put
' back into edit mode.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Friend Class KAB21310
    Inherits iBSForm

    ''' <summary>
    ''' Each term is rounded to KABME310_NAK places with MidpointRounding.AwayFromZero before it is
    ''' added, so the total can differ from a single rounding at the end. For example, two terms of
    ''' 0.0005 with NAK 3 become 0.001 each and add up to 0.002, not 0.001. Totals written to cells
    ''' always show three decimals through "#####0.000", whatever NAK is.
    ''' </summary>
    Private Sub L_RECHNEN()
        Dim WE1 As String
        Dim WE2 As String
        Dim WE3 As String
        Dim WE4 As String
        Dim WE5 As String
        Dim Z1X As Decimal
        Dim Z1Y As Decimal
        Dim Z2X As Decimal
        Dim Z2Y As Decimal
        Dim Z3X As Decimal
        Dim Z3Y As Decimal
        Dim Z4X As Decimal
        Dim Z4Y As Decimal
        Dim Z5X As Decimal
        Dim Z5Y As Decimal
        Dim A1X As Decimal
        Dim A1Y As Decimal
        Dim A2X As Decimal
        Dim A2Y As Decimal
        Dim A3X As Decimal
        Dim A3Y As Decimal
        Dim A4X As Decimal
        Dim A4Y As Decimal
        Dim A5X As Decimal
        Dim A5Y As Decimal
        Dim B1X As Decimal
        Dim B1Y As Decimal
        Dim B2X As Decimal
        Dim B3X As Decimal
        Dim B4X As Decimal
        ' EZ1 counts the rows used in the current run. While it is 0, the next row supplies the
        ' start values instead of adding a term.
        Dim EZ1 As Integer
        Dim EZ2 As Integer
        Dim FAC As Decimal
        Dim Z1 As UltraGridRow
        Dim X2 As Decimal
        Dim X3 As Decimal
        Dim Y1 As Decimal
        Dim Y2 As Decimal
        Dim Y3 As Decimal
        Dim F2 As Decimal
        Dim F3 As Decimal
        Dim Breite As String

        ' Formula number 0 is handled entirely by L_RECHNEN_00, and none of the work below runs.
        If KABME310_FNR = 0 Then
            Call L_RECHNEN_00()
            Exit Sub
        End If
        EZ1 = 0
        EZ2 = 0
        FAC = 0

        ' The first pass stops at the first row whose five WE cells are all blank after trimming,
        ' or whose cells cannot be read. LetzteAdresse ends up as the ADR of the row just before
        ' that one. It is not reset here, so if row 0 is already blank it keeps its earlier value.
        For I As Integer = 0 To FOEIN.Rows.Count - 1
            Try
                If CStr(iBSStr(FOEIN.Rows(I).Cells("WE1").Value)).Trim = "" And iBSStr(FOEIN.Rows(I).Cells("WE2").Value).Trim = "" And iBSStr(FOEIN.Rows(I).Cells("WE3").Value).Trim = "" And iBSStr(FOEIN.Rows(I).Cells("WE4").Value).Trim = "" And iBSStr(FOEIN.Rows(I).Cells("WE5").Value).Trim = "" Then Exit For
            Catch EX As Exception
                Exit For
            End Try

            LetzteAdresse = FOEIN.Rows(I).Cells("ADR").Value
        Next

        Z1 = Nothing
        ' ERG is a class field, so it is cleared here before each calculation. Modes 23 and 25
        ' clear it again whenever a run starts.
        ERG = 0

        For I As Integer = 0 To FOEIN.Rows.Count - 1
            Z1 = FOEIN.Rows(I)
            ' The Activated state of every visited row is flipped before anything else is done
            ' with that row.
            If Not Z1.Activated Then
                Z1.Activated = True
            Else
                Z1.Activated = False
            End If
            ' This test comes before the row's values are read. In mode 21 the first row carrying
            ' LetzteAdresse therefore receives the total, and its own points never enter the sum.
            ' The mode 22 branch does nothing, so that mode ends only when the polygon closes or
            ' the rows run out.
            If LetzteAdresse = Z1.Cells("ADR").Value Then
                If KABME310_FNR = 21 Then
                    ' FAC is D times FAKTOR, rounded to three places. If either one is zero, FAC
                    ' is zero and ERG is written unscaled. For example, D 0.2 and FAKTOR 2.5 give
                    ' FAC 0.5, which turns a length of 12.346 into 6.173.
                    FAC = Math.Round(iBSDec(D.Value) * iBSDec(FAKTOR.Value), 3, MidpointRounding.AwayFromZero)
                    If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                    FOEIN.Rows(I).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                    FOEIN.Rows(I).Cells("ERG").Appearance.BackColor = Color.LightGreen
                    Exit For
                ElseIf KABME310_FNR = 22 Then
                End If
            End If

            ' Text that cannot be converted to String makes the conversion throw, and the field is
            ' then treated as "".
            Try
                WE1 = Z1.Cells("WE1").Value
                ' The loop repeats while any digit, uppercase letter, digit sequence remains. It
                ' ends only once L_ME_AW has changed WE1 so that none of the patterns match.
                Do While WE1 Like "*#[A-Z]#*" Or WE1 Like "*##[A-Z]#*" Or WE1 Like "*###[A-Z]#*" Or WE1 Like "*####[A-Z]#*"
                    Call L_ME_AW(WE1)
                Loop
            Catch ex As Exception
                WE1 = ""
            End Try
            Try
                WE2 = Z1.Cells("WE2").Value
                Do While WE2 Like "*#[A-Z]#*" Or WE2 Like "*##[A-Z]#*" Or WE2 Like "*###[A-Z]#*" Or WE2 Like "*####[A-Z]#*"
                    Call L_ME_AW(WE2)
                Loop
            Catch ex As Exception
                WE2 = ""
            End Try
            Try
                WE3 = Z1.Cells("WE3").Value
                Do While WE3 Like "*#[A-Z]#*" Or WE3 Like "*##[A-Z]#*" Or WE3 Like "*###[A-Z]#*" Or WE3 Like "*####[A-Z]#*"
                    Call L_ME_AW(WE3)
                Loop
            Catch ex As Exception
                WE3 = ""
            End Try
            Try
                WE4 = Z1.Cells("WE4").Value
                Do While WE4 Like "*#[A-Z]#*" Or WE4 Like "*##[A-Z]#*" Or WE4 Like "*###[A-Z]#*" Or WE4 Like "*####[A-Z]#*"
                    Call L_ME_AW(WE4)
                Loop
            Catch ex As Exception
                WE4 = ""
            End Try
            Try
                WE5 = Z1.Cells("WE5").Value
                Do While WE5 Like "*#[A-Z]#*" Or WE5 Like "*##[A-Z]#*" Or WE5 Like "*###[A-Z]#*" Or WE5 Like "*####[A-Z]#*"
                    Call L_ME_AW(WE5)
                Loop
            Catch ex As Exception
                WE5 = ""
            End Try

            ' The texts are compared with "0,000", the comma-decimal form. A coordinate pair that
            ' is zero in both parts is cleared and treated as absent; WE4 and WE5 below get the
            ' same rule.
            If WE2 = "0,000" And WE3 = "0,000" Then
                WE2 = ""
                WE3 = ""
            End If
            If WE4 = "0,000" And WE5 = "0,000" Then
                WE4 = ""
                WE5 = ""
            End If

            If KABME310_FNR = 21 Then
                ' Mode 21 clears each row's ERG cell. The first row adds the distance from
                ' (WE2,WE3) to (WE4,WE5), and every later row adds previous end to (WE2,WE3), then
                ' (WE2,WE3) to (WE4,WE5).
                FOEIN.Rows(I).Cells("ERG").Value = ""
                If EZ1 = 0 Then
                    Z1X = iBSDec(WE2)
                    Z1Y = iBSDec(WE3)
                    Z2X = iBSDec(WE4)
                    Z2Y = iBSDec(WE5)

                    ' The Euclidean distance is built as text for rechner1.Eval. The numbers are
                    ' formatted with the current culture, so the decimal separator follows it.
                    ' Points (0,0) and (3,4) give the square root of 9 plus 16, which is 5.
                    Breite = "((" & Z2X.ToString("#####0.000") & "-" & Z1X.ToString("#####0.000") & ")^2+" & "(" & Z2Y.ToString("#####0.000") & "-" & Z1Y.ToString("#####0.000") & ")^2)^0.5"
                    Try
                        rechner1 = New rechnen
                        ' This is an assignment, not an addition, so the first segment starts the
                        ' sum and drops anything left in ERG.
                        ERG = Math.Round(rechner1.Eval(Breite, GRADEINGABEN), KABME310_NAK, MidpointRounding.AwayFromZero)
                    Catch ex As Exception
                        ' On an evaluation failure the message quotes the expression that failed.
                        ' DollarStatus is 0 while ASK runs and -1 afterwards, and the method then
                        ' leaves without writing a total or refocusing the grid. The three
                        ' identical blocks below behave the same way.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung von '" & Breite & "'. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End Try
                    ' The segment's end point becomes the start of the next segment, which is how
                    ' consecutive rows chain into one path.
                    Z1X = Z2X
                    Z1Y = Z2Y
                    EZ1 = EZ1 + 1
                Else
                    Z2X = iBSDec(WE2)
                    Z2Y = iBSDec(WE3)
                    Breite = "((" & Z2X.ToString("#####0.000") & "-" & Z1X.ToString("#####0.000") & ")^2+" & "(" & Z2Y.ToString("#####0.000") & "-" & Z1Y.ToString("#####0.000") & ")^2)^0.5"
                    Try
                        rechner1 = New rechnen
                        ' Adds the segment from the previous end point to this row's first point.
                        ERG = ERG + Math.Round(rechner1.Eval(Breite, GRADEINGABEN), KABME310_NAK, MidpointRounding.AwayFromZero)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung von '" & Breite & "'. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End Try
                    Z1X = Z2X
                    Z1Y = Z2Y
                    EZ1 = EZ1 + 1

                    ' This extra segment is evaluated only when D is nonzero. It uses Z1 and Z2 as
                    ' they stand after the shift just above.
                    If iBSDec(D.Value) = 0 Then
                    Else
                        Breite = "((" & Z2X.ToString("#####0.000") & "-" & Z1X.ToString("#####0.000") & ")^2+" & "(" & Z2Y.ToString("#####0.000") & "-" & Z1Y.ToString("#####0.000") & ")^2)^0.5"
                        Try
                            rechner1 = New rechnen
                            ERG = ERG + Math.Round(rechner1.Eval(Breite, GRADEINGABEN), KABME310_NAK, MidpointRounding.AwayFromZero)
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der Auswertung von '" & Breite & "'. Bitte überprüfen!")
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
                            DollarStatus = -1
                            Exit Sub
                        End Try
                    End If

                    ' The row's second point. After this segment it becomes the start point for
                    ' the next row.
                    Z2X = iBSDec(WE4)
                    Z2Y = iBSDec(WE5)
                    Breite = "((" & Z2X.ToString("#####0.000") & "-" & Z1X.ToString("#####0.000") & ")^2+" & "(" & Z2Y.ToString("#####0.000") & "-" & Z1Y.ToString("#####0.000") & ")^2)^0.5"
                    Try
                        rechner1 = New rechnen
                        ERG = ERG + Math.Round(rechner1.Eval(Breite, GRADEINGABEN), KABME310_NAK, MidpointRounding.AwayFromZero)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung von '" & Breite & "'. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End Try
                    Z1X = Z2X
                    Z1Y = Z2Y
                    EZ1 = EZ1 + 1
                End If
            ElseIf KABME310_FNR = 22 Then
                ' Mode 22 adds (x1+x2)*(y1-y2)/2 for each pair of consecutive points and stops
                ' when a point equals the start point Z3. The sign depends on direction, and no
                ' absolute value is taken. The unit square visited as
                ' (0,0),(1,0),(1,1),(0,1),(0,0) gives -1; the reverse order gives +1.
                FOEIN.Rows(I).Cells("ERG").Value = ""
                If EZ1 = 0 Then
                    ' Z3 keeps the very first point so that closing the polygon can be recognised
                    ' later.
                    Z3X = iBSDec(WE2)
                    Z3Y = iBSDec(WE3)
                    Z1X = iBSDec(WE2)
                    Z1Y = iBSDec(WE3)
                    Z2X = iBSDec(WE4)
                    Z2Y = iBSDec(WE5)

                    ERG = ERG + Math.Round(((Z1X + Z2X) * (Z1Y - Z2Y)) / 2, KABME310_NAK, MidpointRounding.AwayFromZero)

                    Z1X = Z2X
                    Z1Y = Z2Y
                    EZ1 = EZ1 + 1
                Else
                    Z2X = iBSDec(WE2)
                    Z2Y = iBSDec(WE3)

                    ERG = ERG + Math.Round(((Z1X + Z2X) * (Z1Y - Z2Y)) / 2, KABME310_NAK, MidpointRounding.AwayFromZero)

                    ' Closure means exact decimal equality with the start point, rechecked against
                    ' this row's first point and, further down, its second point.
                    If Z3X = iBSDec(WE2) And Z3Y = iBSDec(WE3) Then
                        FAC = 0
                        ' With D and FAKTOR both nonzero, FAC is their product rounded to three
                        ' places. If only one is nonzero, FAC is that value. If both are zero, FAC
                        ' stays 0 and ERG is not scaled. For example, D 2 with FAKTOR 0 gives FAC
                        ' 2.
                        If iBSDec(D.Value) <> 0 And iBSDec(FAKTOR.Value) <> 0 Then
                            FAC = Math.Round(iBSDec(D.Value) * iBSDec(FAKTOR.Value), 3, MidpointRounding.AwayFromZero)
                        ElseIf iBSDec(D.Value) <> 0 Then
                            FAC = iBSDec(D.Value)
                        ElseIf iBSDec(FAKTOR.Value) <> 0 Then
                            FAC = iBSDec(FAKTOR.Value)
                        End If
                        If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                        FOEIN.Rows(I).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                        FOEIN.Rows(I).Cells("ERG").Appearance.BackColor = Color.LightGreen
                        ' If no point ever repeats the start, the loop runs out without writing
                        ' any ERG cell, and ERG holds the unscaled sum.
                        Exit For
                    End If

                    ' The first point becomes the start of the segment to the row's second point.
                    Z1X = Z2X
                    Z1Y = Z2Y

                    EZ1 = EZ1 + 1

                    Z2X = iBSDec(WE4)
                    Z2Y = iBSDec(WE5)

                    ERG = ERG + Math.Round(((Z1X + Z2X) * (Z1Y - Z2Y)) / 2, KABME310_NAK, MidpointRounding.AwayFromZero)

                    If Z3X = iBSDec(WE4) And Z3Y = iBSDec(WE5) Then
                        FAC = 0
                        If iBSDec(D.Value) <> 0 And iBSDec(FAKTOR.Value) <> 0 Then
                            FAC = Math.Round(iBSDec(D.Value) * iBSDec(FAKTOR.Value), 3, MidpointRounding.AwayFromZero)
                        ElseIf iBSDec(D.Value) <> 0 Then
                            FAC = iBSDec(D.Value)
                        ElseIf iBSDec(FAKTOR.Value) <> 0 Then
                            FAC = iBSDec(FAKTOR.Value)
                        End If
                        If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                        FOEIN.Rows(I).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                        FOEIN.Rows(I).Cells("ERG").Appearance.BackColor = Color.LightGreen
                        Exit For
                    End If

                    Z1X = Z2X
                    Z1Y = Z2Y

                    EZ1 = EZ1 + 1
                End If
            ElseIf KABME310_FNR = 23 Then
                ' In mode 23, an addressed row with an empty FAK takes FAKTOR as its weight, so
                ' later rows see it when they read FAK.
                If iBSDec(FAKTOR.Value) <> 0 And iBSDec(FOEIN.Rows(I).Cells("FAK").Value) = 0 And iBSStr(FOEIN.Rows(I).Cells("ADR").Value).Trim <> "" Then
                    FOEIN.Rows(I).Cells("FAK").Value = FAKTOR.Value
                End If
                FOEIN.Rows(I).Cells("ERG").Value = ""
                ' A run starts here. It stores station WE1, the four values WE2 to WE5 and weight
                ' F3, with 0 read as 1, and clears ERG so that each run is totalled on its own.
                If EZ1 = 0 Then
                    A1X = iBSDec(WE1)
                    A1Y = iBSDec(WE2)
                    A2Y = iBSDec(WE3)
                    A3Y = iBSDec(WE4)
                    A4Y = iBSDec(WE5)
                    F3 = iBSDec(FOEIN.Rows(I).Cells("FAK").Value)
                    If F3 = 0 Then F3 = 1
                    ERG = 0
                    EZ1 = EZ1 + 1
                Else
                    ' A blank or zero station ends mode 23 without any closing total.
                    If WE1 = "" Or WE1 = "0,000" Then Exit For
                    X2 = iBSDec(WE1)
                    Y1 = iBSDec(WE2)
                    Y2 = iBSDec(WE3)
                    X3 = iBSDec(WE4)
                    Y3 = iBSDec(WE5)

                    ' Stations must not decrease. A lower station shows a warning ("W") and leaves
                    ' the method. An equal station is accepted and adds zero.
                    If X2 < A1X Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Stationen sind nicht aufsteigend. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End If

                    F2 = iBSDec(FOEIN.Rows(I).Cells("FAK").Value)
                    If F2 = 0 Then F2 = 1

                    ' Each section adds the mean weight times the distance times half the sum of
                    ' both stations' four values. Example: stations 0 and 10, values 1,1,1,1 and
                    ' 2,2,2,2, weights 1 and 1 give 1 × 10 × 12 × 0.5 = 60.
                    ERG = ERG + Math.Round((F3 + F2) * 0.5 * ((X2 - A1X) * (A1Y + A2Y + A3Y + A4Y + Y1 + Y2 + X3 + Y3) * 0.5), KABME310_NAK, MidpointRounding.AwayFromZero)

                    ' The row's own cell shows only this section's share, computed the same way,
                    ' while ERG keeps the running total of the run.
                    FOEIN.Rows(I).Cells("ERG").Value = Math.Round((F3 / 2 + F2 / 2) * ((X2 - A1X) * (A1Y + A2Y + A3Y + A4Y + Y1 + Y2 + X3 + Y3) * 0.5), KABME310_NAK, MidpointRounding.AwayFromZero).ToString("#####0.000")
                    ' The current station's values become the previous ones, and F3 takes over
                    ' this row's weight for the next section.
                    A1X = X2
                    A1Y = Y1
                    A2Y = Y2
                    A3Y = X3
                    A4Y = Y3
                    EZ1 = EZ1 + 1

                    F3 = F2

                    ' The last filled row is marked "=" in RZ5, so it always closes a run. Rows
                    ' that already carry "=" close runs as well.
                    If Z1.Cells("ADR").Value = LetzteAdresse Then
                        Z1.Cells("RZ5").Value = "="
                    End If
                    ' Closing a run shows an info dialog ("I") with the last station and the run's
                    ' total. Resetting EZ1 makes the next row start a fresh run, and the loop goes
                    ' on. DollarStatus stays 0 after this dialog.
                    If iBSStr(Z1.Cells("RZ5").Value) = "=" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Teilfläche bei Station: " & CDec(A1X).ToString("#####0.000") & " = " & CDec(ERG).ToString("#####0.000"))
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
                        EZ1 = 0
                    End If
                End If
            ElseIf KABME310_FNR = 25 Then
                ' In mode 25 each row gives station WE1, height WE2 and two widths WE3 and WE4.
                ' The cross-section (WE3+WE4)*WE2/2 at two neighbouring stations is averaged and
                ' multiplied by their distance.
                FOEIN.Rows(I).Cells("ERG").Value = ""
                If EZ1 = 0 Then
                    A1X = iBSDec(WE1)
                    A2X = iBSDec(WE2)
                    A3X = iBSDec(WE3)
                    A4X = iBSDec(WE4)

                    ERG = 0

                    EZ1 = EZ1 + 1
                Else
                    ' A blank or zero WE2 ends the run. ERG is scaled by FAKTOR when nonzero and
                    ' written to the previous row, which exists because EZ1 above zero means an
                    ' earlier row was used.
                    If WE2 = "" Or WE2 = "0,000" Then
                        FAC = iBSDec(FAKTOR.Value)
                        If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                        FOEIN.Rows(I - 1).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                        FOEIN.Rows(I - 1).Cells("ERG").Appearance.BackColor = Color.LightGreen
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Teilfläche bei Station: " & CDec(A1X).ToString("#####0.000") & " = " & CDec(ERG).ToString("#####0.000"))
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

                    X2 = iBSDec(WE1)
                    B2X = iBSDec(WE2)
                    B3X = iBSDec(WE3)
                    B4X = iBSDec(WE4)
                    If X2 < A1X Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Stationen sind nicht aufsteigend. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End If
                    ' Example: the previous station has height 2 and widths 3 and 5, so its area
                    ' is 8. The current one has height 2 and widths 5 and 7, so its area is 12. At
                    ' 10 apart the section adds 10 × 20 / 2 = 100.
                    A1Y = Math.Round(((A3X + A4X) * A2X) * 0.5, KABME310_NAK, MidpointRounding.AwayFromZero)
                    Y1 = Math.Round(((B3X + B4X) * B2X) * 0.5, KABME310_NAK, MidpointRounding.AwayFromZero)
                    ERG = ERG + Math.Round(((X2 - A1X) * (A1Y + Y1)) * 0.5, KABME310_NAK, MidpointRounding.AwayFromZero)
                    ' The current station and its three values become the previous ones for the
                    ' next section.
                    A1X = X2
                    A2X = B2X
                    A3X = B3X
                    A4X = B4X
                    EZ1 = EZ1 + 1
                End If
            ElseIf KABME310_FNR = 52 Then
                ' Mode 52 ends a run when the raw WE2 cell equals "" or the processed WE2 is
                ' "0,000". Row 0 is never checked, so it always starts the run.
                FOEIN.Rows(I).Cells("ERG").Value = ""
                If I > 0 Then
                    If Z1.Cells("WE2").Value = "" Or WE2 = "0,000" Then
                        FAC = iBSDec(FAKTOR.Value)
                        If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                        Try
                            FOEIN.Rows(I - 1).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                            FOEIN.Rows(I - 1).Cells("ERG").Appearance.BackColor = Color.LightGreen
                        Catch ex As Exception
                            ' If the previous row's cell cannot be written, a warning names the
                            ' zero-based row index I-1. The loop still ends and the method still
                            ' refocuses the grid.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Konnte das Ergebnis von Zeile '" & CStr(I - 1) & "' nicht ermitteln!")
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
                        End Try
                        Exit For
                    End If
                End If
                If EZ1 = 0 Then
                    A1X = iBSDec(WE1)
                    A5X = iBSDec(WE2)
                    A5Y = iBSDec(WE3)
                    EZ1 = EZ1 + 1
                Else
                    X2 = iBSDec(WE1)
                    B1X = iBSDec(WE2)
                    B1Y = iBSDec(WE3)
                    If X2 < A1X Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Stationen sind nicht aufsteigend. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End If


                    'Berechnung der Teilfläche
                    If A5Y = 0 And B1Y = 0 Then
                        ' When both stations' WE3 values are zero, only the WE2 values are
                        ' averaged: stations 0 and 20 with values 3 and 5 add 80. Otherwise all
                        ' four values are summed and halved: 3, 1, 5 and 1 over 20 add 100.
                        ERG = ERG + Math.Round(((X2 - A1X) * (A5X + B1X)) / 2, KABME310_NAK, MidpointRounding.AwayFromZero)
                    Else
                        ERG = ERG + Math.Round(((X2 - A1X) * (A5X + A5Y + B1X + B1Y)) / 2, KABME310_NAK, MidpointRounding.AwayFromZero)
                    End If
                    ' The current station and its two values become the previous ones.
                    A1X = X2
                    A5X = B1X
                    A5Y = B1Y
                    EZ1 = EZ1 + 1
                End If
            ElseIf KABME310_FNR = 54 Then
                ' Mode 54 ends only when both WE2 and WE3 are empty or zero, and never on row 0.
                FOEIN.Rows(I).Cells("ERG").Value = ""
                If I > 0 Then
                    If (Z1.Cells("WE2").Value = "" Or WE2 = "0,000") And (Z1.Cells("WE3").Value = "" Or WE3 = "0,000") Then
                        FAC = iBSDec(FAKTOR.Value)
                        If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                        Try
                            FOEIN.Rows(I - 1).Cells("ERG").Value = CDec(ERG).ToString("#####0.000")
                            FOEIN.Rows(I - 1).Cells("ERG").Appearance.BackColor = Color.LightGreen
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Konnte das Ergebnis von Zeile '" & CStr(I - 1) & "' nicht ermitteln!")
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
                        End Try
                        Exit For
                    End If
                End If

                ' A run starts with station WE1, the single value WE2 and the pair WE3 and WE4.
                If EZ1 = 0 Then
                    A1X = iBSDec(WE1)
                    A4X = iBSDec(WE2)
                    Z4X = iBSDec(WE3)
                    Z4Y = iBSDec(WE4)
                    EZ1 = EZ1 + 1
                Else
                    ' Each section adds the distance times the mean of the two WE2 values times
                    ' the mean of the four WE3 and WE4 values. Example: 10 apart, WE2 of 2 and 4,
                    ' and WE3 and WE4 of 1, 1, 3 and 3 give 10 × 3 × 2 = 60.
                    X2 = iBSDec(WE1)
                    B4X = iBSDec(WE2)
                    Z5X = iBSDec(WE3)
                    Z5Y = iBSDec(WE4)
                    If X2 < A1X Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Stationen sind nicht aufsteigend. Bitte überprüfen!")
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
                        DollarStatus = -1
                        Exit Sub
                    End If
                    'Berechnung der Teilfläche
                    ERG = ERG + Math.Round((X2 - A1X) * ((B4X + A4X) / 2) * ((Z5X + Z5Y + Z4X + Z4Y) / 4), KABME310_NAK, MidpointRounding.AwayFromZero)

                    ' The current station and its values become the previous ones for the next
                    ' section.
                    A1X = X2
                    A4X = B4X
                    Z4X = Z5X
                    Z4Y = Z5Y

                    EZ1 = EZ1 + 1
                End If
            ElseIf KABME310_FNR = 56 Then
                ' Mode 56 adds every row's WE2, including the row that ends the run, and clears no
                ' ERG cell. It stops when the raw WE2 cell is Nothing or the processed text is
                ' "0,000". The scaled result stays in ERG only, with no cell written here.
                ERG = ERG + iBSDec(WE2)
                If Z1.Cells("WE2").Value = Nothing Or WE2 = "0,000" Then
                    FAC = iBSDec(FAKTOR.Value)
                    If FAC <> 0 Then ERG = Math.Round(ERG * FAC, KABME310_NAK, MidpointRounding.AwayFromZero)
                    Exit For
                End If
            End If
        Next
        ' With "F8" the grid's focus and edit state are left as they are.
        If f5f8 = "F8" Then Exit Sub

        FOEIN.Focus()
        Try
            ' Any failure in these three steps, for example when no row is active, is swallowed,
            ' and the method ends normally.
            FOEIN.PerformAction(31, False, False)
            FOEIN.ActiveRow.Cells("WE2").Activated = True
            FOEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
        End Try
    End Sub

End Class
