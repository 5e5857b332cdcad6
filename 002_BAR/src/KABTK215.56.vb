' Handles the TLEIN grid's AfterExitEditMode event and chooses its work from the key of the column
' just left. An entered SNR is looked up through one of the L_HOLE_* routines, picked by the
' CB_TL, CB_GE, CB_MA and CB_LO check boxes, and may first be replaced by the TNR of the active
' row in the matching display grid. A BEZ shortcut is expanded from a tst_T* text, and an ME_ code
' becomes a unit string. KA1 to KA9 are reformatted, and RAF and RAL formulas are evaluated into
' FAK and LEI; these paths then call L_RECHNEN. Shared state is the form fields StartMerker,
' KeineEvents, DollarStatus (tested after KAS210.FOVAR) and ASKText (filled before BAR_Subs.ASK).
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win

Partial Public Class KABTK215
    Inherits iBSForm

    '#############################################################################################################
    '#   STRUKTURLISTEPOS       Typ: Methoden      Empfänger: KABTK215    FRM NEUANLAGE
    '#############################################################################################################

    '******************************************************************************************************************************
    '*****  TLEIN EVENTS
    '******************************************************************************************************************************

    Private Sub TLEIN_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLEIN.AfterExitEditMode

        ' While StartMerker is True the handler does nothing at all.
        If StartMerker = True Then Return
        ' KeineEvents suppresses exactly one event: it is reset to False here and that one call
        ' returns, so the next exit from edit mode is handled normally again.
        If KeineEvents = True Then KeineEvents = False : Exit Sub
        Try
            ' With no active cell the property access throws and the Catch leaves the handler. The
            ' VB comparison with Nothing is also True for an empty key.
            If TLEIN.ActiveCell.Column.Key = Nothing Then Return
        Catch ex As Exception
            Exit Sub
        End Try
        '---------------------------------------------------------------------
        Dim SNR_A As String = ""
        ' Column keys that match no Case, and "ART", leave the handler without changes.
        Select Case TLEIN.ActiveCell.Column.Key
            Case "ART"
                '=============================
            Case "SNR"
                Try
                    ' CStr fails on a DBNull cell value, and that failure is caught and ends the
                    ' handler.
                    SNR_A = CStr(TLEIN.ActiveRow.Cells("SNR").Value)  ' Die eingetragene SNR wird aktualisiert
                    '--- Hier kommt mal gar nichts  aus dem Combo 
                    If SNR_A = Nothing Then Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try
                ' SNR_A is known to be non-empty here, so Substring(0, 1) cannot fail. After
                ' L_HOLE_PV, execution still continues to the comparison and lookup below, with
                ' SNR_A still holding the "#" value.
                If SNR_A.Substring(0, 1) = "#" Then
                    L_HOLE_PV(SNR_A)
                Else
                    ' When one of the check boxes is ticked, a non-blank TNR from the active row
                    ' of the matching grid (TLANZ, MAANZ, GEANZ or LOANZ) replaces the typed SNR.
                    ' If that grid has no active row, the Catch falls back to the typed value.
                    ' Example: the user types "100", CB_TL is ticked and the selected TLANZ row
                    ' has TNR "4711", so "4711" is looked up.
                    If CB_TL.Checked = True Then
                        Try
                            If iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then SNR_A = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                        Catch ex As Exception
                            SNR_A = CStr(TLEIN.ActiveRow.Cells("SNR").Value)
                        End Try
                    ElseIf CB_MA.Checked = True Then
                        Try
                            If iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then SNR_A = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim
                        Catch ex As Exception
                            SNR_A = CStr(TLEIN.ActiveRow.Cells("SNR").Value)
                        End Try
                    ElseIf CB_GE.Checked = True Then
                        Try
                            If iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then SNR_A = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                        Catch ex As Exception
                            SNR_A = CStr(TLEIN.ActiveRow.Cells("SNR").Value)
                        End Try
                    ElseIf CB_LO.Checked = True Then
                        Try
                            If iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then SNR_A = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                        Catch ex As Exception
                            SNR_A = CStr(TLEIN.ActiveRow.Cells("SNR").Value)
                        End Try
                    End If
                End If

                ' The lookup is skipped when the number equals SnrOrg_TL and the row already has a
                ' BEZ, so an unchanged entry does not overwrite the row again. And (not AndAlso)
                ' evaluates both sides, so the BEZ cell is read in every case.
                If SNR_A = SnrOrg_TL And iBSStr(TLEIN.ActiveRow.Cells("BEZ").Value).Trim <> "" Then Exit Sub

                ' The ticked check boxes are tested in the order TL, GE, MA, LO, and the first
                ' match decides the lookup.
                If CB_TL.Checked = True Then
                    L_HOLE_TL(SNR_A)
                ElseIf CB_GE.Checked = True Then
                    L_HOLE_GE(SNR_A)
                ElseIf CB_MA.Checked = True Then
                    L_HOLE_MA(SNR_A)
                ElseIf CB_LO.Checked = True Then
                    L_HOLE_LO(SNR_A)
                Else
                    ' With no check box ticked, the lookup defaults to L_HOLE_TL.
                    L_HOLE_TL(SNR_A)
                End If
                '------------------------------------------------------------
            Case "BEZ"
                Try
                    ' The length test guarantees a second character for Substring(1, 1). Value is
                    ' late-bound, so a DBNull or non-string value throws here and the outer Catch
                    ' leaves the handler.
                    If TLEIN.ActiveRow.Cells("BEZ").Value.length > 1 Then
                        ' A "+" followed by a digit is a shortcut. Example: "+3" is replaced by
                        ' tst_T3.Text, but only when that text is not empty, because VB treats an
                        ' empty string as equal to Nothing. "+x" or a single "+" stays unchanged.
                        If TLEIN.ActiveRow.Cells("BEZ").Value.Substring(0, 1) = "+" Then
                            Try
                                If TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "1" Then
                                    If tst_T1.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T1.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "2" Then
                                    If tst_T2.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T2.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "3" Then
                                    If tst_T3.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T3.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "4" Then
                                    If tst_T4.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T4.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "5" Then
                                    If tst_T5.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T5.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "6" Then
                                    If tst_T6.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T6.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "7" Then
                                    If tst_T7.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T7.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "8" Then
                                    If tst_T8.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T8.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "9" Then
                                    If tst_T9.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T9.Text
                                ElseIf TLEIN.ActiveRow.Cells("BEZ").Value.Substring(1, 1) = "0" Then
                                    If tst_T0.Text <> Nothing Then TLEIN.ActiveRow.Cells("BEZ").Value = tst_T0.Text
                                End If
                            Catch ex As Exception
                                Exit Sub
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try
                '------------------------------------------------------------
            Case "ME_"
                ' Digit codes become unit strings: 1 "m", 2 "m2", 3 "m3", 4 "std", 5 "psch". Any
                ' other value, including a unit text already present, is left as it is.
                If iBSInt(TLEIN.ActiveRow.Cells("ME_").Value) = 1 Then
                    TLEIN.ActiveRow.Cells("ME_").Value = "m"
                ElseIf iBSInt(TLEIN.ActiveRow.Cells("ME_").Value) = 2 Then
                    TLEIN.ActiveRow.Cells("ME_").Value = "m2"
                ElseIf iBSInt(TLEIN.ActiveRow.Cells("ME_").Value) = 3 Then
                    TLEIN.ActiveRow.Cells("ME_").Value = "m3"
                ElseIf iBSInt(TLEIN.ActiveRow.Cells("ME_").Value) = 4 Then
                    TLEIN.ActiveRow.Cells("ME_").Value = "std"
                ElseIf iBSInt(TLEIN.ActiveRow.Cells("ME_").Value) = 5 Then
                    TLEIN.ActiveRow.Cells("ME_").Value = "psch"
                End If
            Case "KA1"
                ' A zero amount is shown as a blank cell. Any other amount is rewritten with group
                ' separators and four decimals; KA2 to KA9 below use two decimals. Separators
                ' follow the current culture, so 1234.5 becomes "1,234.5000" under an English
                ' culture. L_RECHNEN then recomputes with the new value.
                If iBSDec(TLEIN.ActiveRow.Cells("KA1").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA1").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA1").Value = iBSDec(TLEIN.ActiveRow.Cells("KA1").Value).ToString("###,###,##0.0000")
                End If
                L_RECHNEN()
            ' Same treatment as KA1, but with two decimals. Example: 12.345 is shown as "12.35"
            ' under an English culture.
            Case "KA2"
                If iBSDec(TLEIN.ActiveRow.Cells("KA2").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA2").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA2").Value = iBSDec(TLEIN.ActiveRow.Cells("KA2").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA3"
                If iBSDec(TLEIN.ActiveRow.Cells("KA3").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA3").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA3").Value = iBSDec(TLEIN.ActiveRow.Cells("KA3").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA4"
                If iBSDec(TLEIN.ActiveRow.Cells("KA4").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA4").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA4").Value = iBSDec(TLEIN.ActiveRow.Cells("KA4").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA5"
                If iBSDec(TLEIN.ActiveRow.Cells("KA5").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA5").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA5").Value = iBSDec(TLEIN.ActiveRow.Cells("KA5").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA6"
                If iBSDec(TLEIN.ActiveRow.Cells("KA6").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA6").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA6").Value = iBSDec(TLEIN.ActiveRow.Cells("KA6").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA7"
                If iBSDec(TLEIN.ActiveRow.Cells("KA7").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA7").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA7").Value = iBSDec(TLEIN.ActiveRow.Cells("KA7").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA8"
                If iBSDec(TLEIN.ActiveRow.Cells("KA8").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA8").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA8").Value = iBSDec(TLEIN.ActiveRow.Cells("KA8").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            ' Blank for zero, otherwise two decimals, then L_RECHNEN.
            Case "KA9"
                If iBSDec(TLEIN.ActiveRow.Cells("KA9").Value) = 0 Then
                    TLEIN.ActiveRow.Cells("KA9").Value = ""
                Else
                    TLEIN.ActiveRow.Cells("KA9").Value = iBSDec(TLEIN.ActiveRow.Cells("KA9").Value).ToString("###,###,##0.00")
                End If
                L_RECHNEN()
            Case "RAF"
                '==============
                ' Veränderungen bei 'RAF' durchführen
                ' ---------------------
                Dim aRAF As String = iBSStr(TLEIN.ActiveCell.Value)
                ' The formula uses the comma as its decimal mark. A comma with no leading digit
                ' gets a "0", both at the start and after an operator or bracket. Example:
                ' ",5*,25" becomes "0,5*0,25".
                If aRAF <> "" Then
                    If aRAF.Substring(0, 1) = "," Then aRAF = "0" + aRAF

                    Dim newRAF As New System.Text.StringBuilder()
                    newRAF.Append(aRAF)
                    newRAF.Replace("+,", "+0,")
                    newRAF.Replace("-,", "-0,")
                    newRAF.Replace("*,", "*0,")
                    newRAF.Replace("/,", "/0,")
                    newRAF.Replace(":,", ":0,")
                    newRAF.Replace("(,", "(0,")
                    newRAF.Replace("),", ")0,")
                    aRAF = newRAF.ToString
                End If
                ' Taken before FOVAR is called, so the first blank-separated token can later be
                ' restored exactly as it stood after the comma normalisation.
                Dim aRaf_Ay() As String = aRAF.Split(" "c)
                Dim X_RAF As String = ""
                ' Y starts at 1 and is overwritten only by a successful evaluation.
                Dim Y As Decimal = 1

                '--- Variable ersetzen
                KAS210.FOVAR(LEPO, CStr(OZ_DROZ.Value & " " & OZ_BEZ.Value), aRAF, "")
                ' DollarStatus is tested right after the FOVAR call. -2 shows a one-line message
                ' with a single OK button through BAR_Subs.ASK and clears the cell; -9 clears the
                ' cell silently. Both paths leave before L_RECHNEN, and FAK is not touched.
                If DollarStatus = -2 Then
                    ' ASKText is rebuilt from empty each time. Every text slot T0 to T5 and button
                    ' slot B0 to B5 is written, so no entry from an earlier dialog remains.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                    ' DollarStatus is reset to 0 before the dialog is shown, so the next edit
                    ' starts from a neutral value.
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    TLEIN.ActiveCell.Value = ""
                    Exit Sub
                ElseIf DollarStatus = -9 Then
                    TLEIN.ActiveCell.Value = ""
                    Exit Sub
                Else
                    rechner1 = New rechnen

                    ' An empty formula gives a factor of 1.
                    If aRAF = "" Then
                        TLEIN.ActiveRow.Cells("FAK").Value = 1
                    Else
                        Dim aRaf_A() As String = aRAF.Split(" "c)
                        Dim StrPos As Integer
                        Dim aRaf_B() As String
                        Try
                            ' Only the text before an "=" is evaluated, so "2*3=6" is computed as
                            ' "2*3". An "=" in the first position (StrPos 0) does not split the
                            ' token.
                            StrPos = aRaf_A(0).IndexOf("=")
                            If StrPos > 0 Then
                                aRaf_B = aRaf_A(0).Split("="c)
                                aRaf_A(0) = aRaf_B(0)
                            End If
                            ' The result is rounded to four decimals with midpoint values away
                            ' from zero. Example: 2.00005 gives 2.0001 and -2.00005 gives -2.0001.
                            ' An evaluation error jumps to the Catch below.
                            Y = Math.Round(rechner1.Eval(aRaf_A(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                            aRaf_A(0) = aRaf_Ay(0)  ' Leertaste-Restauration
                            ' X_RAF is read after the call and decides what is written back. If it
                            ' is still empty, the normalised formula is stored. Otherwise X_RAF is
                            ' stored together with the second blank-separated token.
                            L_ANZ_YY(aRaf_A(0), Y, X_RAF)
                            If X_RAF = "" Then
                                TLEIN.ActiveRow.Cells("RAF").Value = aRAF
                            Else
                                Try
                                    ' A formula without a second token makes aRaf_A(1) throw, and
                                    ' the Catch then stores X_RAF alone.
                                    TLEIN.ActiveRow.Cells("RAF").Value = X_RAF + " " + aRaf_A(1)
                                Catch ex As Exception
                                    TLEIN.ActiveRow.Cells("RAF").Value = X_RAF
                                End Try
                            End If
                            ' FAK receives the rounded result. On any exception in this block the
                            ' Catch shows the numeric-input message and leaves before L_RECHNEN,
                            ' so FAK keeps its earlier value.
                            TLEIN.ActiveRow.Cells("FAK").Value = Y
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
                            BAR_Subs.ASK()
                            Exit Sub
                        End Try
                    End If
                End If
                ' L_RECHNEN runs only when the formula was accepted, then PVANZ is hidden.
                L_RECHNEN()
                PVANZ.Hide()
            Case "RAL"
                '==============
                ' Veränderungen bei 'RAL' durchführen
                ' ---------------------
                Dim aRAL As String = iBSStr(TLEIN.ActiveCell.Value)
                ' The RAL branch repeats the RAF handling step for step, but writes its result to
                ' LEI instead of FAK. The comma normalisation here works as in the RAF example.
                If aRAL <> "" Then
                    If aRAL.Substring(0, 1) = "," Then aRAL = "0" + aRAL

                    Dim newRAL As New System.Text.StringBuilder()
                    newRAL.Append(aRAL)
                    newRAL.Replace("+,", "+0,")
                    newRAL.Replace("-,", "-0,")
                    newRAL.Replace("*,", "*0,")
                    newRAL.Replace("/,", "/0,")
                    newRAL.Replace(":,", ":0,")
                    newRAL.Replace("(,", "(0,")
                    newRAL.Replace("),", ")0,")
                    aRAL = newRAL.ToString
                End If
                ' Captured before FOVAR, for the token restoration after evaluation.
                Dim aRal_Ay() As String = aRAL.Split(" "c)
                Dim X_RAL As String = ""
                Dim Y As Decimal = 1
                '--- Variable ersetzen
                KAS210.FOVAR(LEPO, CStr(OZ_DROZ.Value & " " & OZ_BEZ.Value), aRAL, "")
                ' -2 shows the "more than 10 variables" message and -9 exits silently; both clear
                ' the cell and skip L_RECHNEN.
                If DollarStatus = -2 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                    BAR_Subs.ASK()
                    TLEIN.ActiveCell.Value = ""
                    Exit Sub
                ElseIf DollarStatus = -9 Then
                    TLEIN.ActiveCell.Value = ""
                    Exit Sub
                Else
                    rechner1 = New rechnen

                    ' An empty RAL formula sets LEI to 1.
                    If aRAL = "" Then
                        TLEIN.ActiveRow.Cells("LEI").Value = 1
                    Else
                        Dim aRal_A() As String = aRAL.Split(" "c)
                        Dim StrPos As Integer
                        Dim aRal_B() As String
                        Try
                            StrPos = aRal_A(0).IndexOf("=")
                            ' As with RAF, only the part before "=" is evaluated; "4/2=2" is
                            ' computed as "4/2".
                            If StrPos > 0 Then
                                aRal_B = aRal_A(0).Split("="c)
                                aRal_A(0) = aRal_B(0)
                            End If
                            ' Rounded to four places with midpoints away from zero, exactly as in
                            ' the RAF branch.
                            Y = Math.Round(rechner1.Eval(aRal_A(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                            aRal_A(0) = aRal_Ay(0)  ' Leertaste Restauration
                            L_ANZ_YY(aRal_A(0), Y, X_RAL)
                            ' When L_ANZ_YY leaves X_RAL empty, the normalised formula itself is
                            ' written back to RAL.
                            If X_RAL = "" Then
                                TLEIN.ActiveRow.Cells("RAL").Value = aRAL
                            Else
                                Try
                                    ' Without a second token the Catch writes X_RAL alone.
                                    TLEIN.ActiveRow.Cells("RAL").Value = X_RAL + " " + aRal_A(1)
                                Catch ex As Exception
                                    TLEIN.ActiveRow.Cells("RAL").Value = X_RAL
                                End Try
                            End If
                            ' LEI gets the rounded value. An error anywhere in this block shows
                            ' the numeric-input message and exits before L_RECHNEN.
                            TLEIN.ActiveRow.Cells("LEI").Value = Y
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
                            BAR_Subs.ASK()
                            Exit Sub
                        End Try
                    End If
                End If
                ' This recalculation happens only when the formula was accepted. Every error path
                ' above has already left the handler.
                L_RECHNEN()
                PVANZ.Hide()
        End Select

    End Sub
End Class
