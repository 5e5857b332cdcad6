' Lets the user enter amounts in the BGEIN grid and spreads their total over the KAANZ rows of a
' cost allocation form. L_BGINI fills BGEIN with 99 blank rows. While it does so, StartMerker is
' set, so the grid's exit-edit and cell-activate handlers ignore the events. When an ANZ or FAK
' cell leaves edit mode, the FAK expression is evaluated and multiplied by ANZ into ERG, and
' L_RECHNEN runs. L_RECHNEN sums ERG into SUM_BGK and fills UMB, UMP, BGP and BGB on each KAANZ
' row according to VERTEILUNG, and can give a remainder to one row. BeforeExitEditMode sets
' MerkerÄnderung when a value really changes, and AfterCellActivate sets a hint and opens the
' editor.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports System.Data.SqlClient
Imports GL

Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Recomputes the allocation in three passes: the total from BGEIN, the cost base from KAANZ,
    ''' then the values of each row by mode. An exception in any pass is handed to Fehlermeldung and
    ''' ends the run, and rows already written keep their new values.
    ''' </summary>
    Public Sub L_RECHNEN()

        Dim iBGL As Decimal = iBSDec(SU_SOL.Value) - iBSDec(SUM_BGK.Value)
        Dim iNUMMER As Decimal = 0
        Dim iBGK_KOS As Decimal = 0.0
        Dim iBGK_BEL As Decimal = 0.0
        Dim iBGB_UMB As Decimal = 0.0
        Dim iBGB_UMP As Decimal = 0.0
        Dim iBGP As Decimal = 0.0
        Dim iBGB As Decimal = 0.0
        Dim iEMA As Decimal = 0.0
        Dim iKOS As Decimal = 0.0

        Try
            ' Umzulegende Beträge
            For Each CR_R As UltraGridRow In BGEIN.Rows
                ' ERG cells equal to Nothing under VB comparison, which also holds for empty
                ' strings, are skipped. The sum iBGK_BEL is the amount to spread.
                If CR_R.Cells("ERG").Value = Nothing Then
                Else
                    iBGK_BEL = iBGK_BEL + iBSDec(CR_R.Cells("ERG").Value)
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim ER As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        ' SUM_BGK is written before the KAANZ passes, so the SUM_H calculation further down reads
        ' the new total.
        SUM_BGK.Value = iBGK_BEL.ToString("###,###,##0.00")

        Try
            'BGK
            For Each CR_R As UltraGridRow In KAANZ.Rows
                If CR_R.Cells("KOS").Value = Nothing Then
                Else
                    iBGK_KOS = iBSDec(CR_R.Cells("KOS").Value)
                    ' With tsm_NEKA_BGK checked, negative KOS values stay out of the cost base
                    ' iKOS. Every row with a KOS still has BGP and BGB blanked before the next
                    ' pass refills them.
                    If iBGK_KOS < 0 And tsm_NEKA_BGK.Checked = True Then
                    Else
                        iKOS = iKOS + iBGK_KOS
                    End If
                    CR_R.Cells("BGP").Value = Nothing
                    CR_R.Cells("BGB").Value = Nothing
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim ER As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        Try
            'BGK
            For Each CR_R As UltraGridRow In KAANZ.Rows
                If CR_R.Cells("KOS").Value = Nothing Then
                Else
                    iBGK_KOS = iBSDec(CR_R.Cells("KOS").Value)
                    ' VERTEILUNG picks the mode. A spreads by cost. M keeps the entered UMB
                    ' amounts and derives UMP. P keeps the entered UMP percentages and derives
                    ' UMB. Any other value keeps UMB as entered and reserves a remainder for the
                    ' row whose NUMMER matches it.
                    If VERTEILUNG.Value = "A" Then

                        ' Mode A spreads the total in proportion to cost: with KOS 10,000, total
                        ' 2,000 and cost base 50,000 the row gets 400.00, then BGP 4.00 and UMP
                        ' 20. A zero cost base gives every row a share of zero.
                        If iKOS = 0 Then
                            iBGB_UMB = 0
                        Else
                            iBGB_UMB = Math.Round(iBGK_KOS * iBGK_BEL / iKOS, 2, MidpointRounding.AwayFromZero)
                        End If
                        If iBGK_KOS = 0 Then
                            iBGP = 0
                        Else
                            iBGP = Math.Round(iBGB_UMB * 100 / iBGK_KOS, 2, MidpointRounding.AwayFromZero)
                            iBGB = Math.Round(iBGK_KOS * iBGP / 100, 2, MidpointRounding.AwayFromZero)
                        End If
                        If iBGK_BEL = 0 Then
                            iBGB_UMP = 0
                        Else
                            ' UMP is the row's share of the total in percent, rounded here to six
                            ' places but formatted below with two decimals.
                            iBGB_UMP = Math.Round(iBGB_UMB * 100 / iBGK_BEL, 6, MidpointRounding.AwayFromZero)
                        End If

                        CR_R.Cells("UMB").Value = iBGB_UMB.ToString("###,###,##0.00")
                        CR_R.Cells("UMP").Value = iBGB_UMP.ToString("###,###,##0.00")

                        CR_R.Cells("BGP").Value = iBGP.ToString("###,###,##0.00")
                        ' BGB shows the rounded share UMB itself, not the value recomputed from
                        ' BGP.
                        CR_R.Cells("BGB").Value = iBGB_UMB.ToString("###,###,##0.00")
                        ' Rows kept out of the base by tsm_NEKA_BGK still get a share in UMB and
                        ' UMP, but their BGP and BGB are forced to the literal "0,00".
                        If iBGK_KOS < 0 And tsm_NEKA_BGK.Checked = True Then
                            CR_R.Cells("BGP").Value = "0,00"
                            CR_R.Cells("BGB").Value = "0,00"
                        End If
                    Else
                        iBGB_UMP = iBSDec(CR_R.Cells("UMP").Value)
                        iBGB_UMB = iBSDec(CR_R.Cells("UMB").Value)
                        If VERTEILUNG.Value = "M" Then
                            If iBGK_BEL = 0 Then
                                iBGB_UMP = 0
                            Else
                                ' M example: UMB 500.00 against a total of 2,000.00 gives UMP
                                ' 25.00. A zero total gives 0.
                                iBGB_UMP = Math.Round(iBGB_UMB / iBGK_BEL * 100, 2, MidpointRounding.AwayFromZero)
                            End If
                            CR_R.Cells("UMP").Value = iBGB_UMP.ToString("###,###,##0.00")
                        ElseIf VERTEILUNG.Value = "P" Then
                            ' P example: UMP 25 of a total of 2,000.00 gives UMB 500.00. Nothing
                            ' is divided here, so a zero total simply yields 0.
                            iBGB_UMB = Math.Round(iBGK_BEL * iBGB_UMP / 100, 2, MidpointRounding.AwayFromZero)
                            CR_R.Cells("UMB").Value = iBGB_UMB.ToString("###,###,##0.00")
                        End If

                        ' Only rows whose NUMMER differs from VERTEILUNG count into iEMA. In
                        ' remainder mode, the old UMB of the receiving row therefore stays out of
                        ' the sum that is checked and subtracted below.
                        If VERTEILUNG.Value <> iBSStr(CR_R.Cells("NUMMER").Value).Trim Then
                            iEMA = iEMA + iBGB_UMB
                        End If

                        ' A row with KOS zero gets a surcharge percentage of zero.
                        If iBGK_KOS = 0 Then
                            iBGP = 0
                        Else
                            iBGP = Math.Round(iBGB_UMB * 100 / iBGK_KOS, 2, MidpointRounding.AwayFromZero)
                        End If
                        ' BGB is recomputed from the rounded percentage, so it can differ from
                        ' UMB. For example, UMB 333.33 on KOS 1,000 gives BGP 33.33 and BGB
                        ' 333.30.
                        iBGB = Math.Round(iBGK_KOS * iBGP / 100, 2, MidpointRounding.AwayFromZero)

                        CR_R.Cells("BGB").Value = iBGB.ToString("###,###,##0.00")
                        CR_R.Cells("BGP").Value = iBGP.ToString("###,###,##0.00")

                        ' Only outside mode A, the row with NUMMER 1 turns its BGP into MLBFak
                        ' (BGP 12.50 gives 1.125). That factor is multiplied with MLZFak, MLAFak
                        ' and MLWFak, rounded to two places and written into the KBEZ label.
                        If iBSStr(CR_R.Cells("NUMMER").Value).Trim = "1" Then
                            MLBFak = 1 + (iBGP / 100)

                            MLKalk = Math.Round(MLZFak * MLBFak * MLAFak * MLWFak, 2, MidpointRounding.AwayFromZero)

                            CR_R.Cells("KBEZ").Value = "Lohn [" & MLKalk.ToString("##0.00") & " €]"

                        End If

                    End If
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim ER As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        ' SUM_H is the part of the new SUM_BGK above factor 1 of Faktor_AGK_WUG, rounded to two
        ' places. It is set in every mode, before the early exits below.
        SUM_H.Value = Math.Round(iBSDec(SUM_BGK.Value * (Faktor_AGK_WUG - 1)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

        ' Abstimmung
        If VERTEILUNG.Value = "1" Then
            ' With VERTEILUNG "1" the run ends here, so neither the warning nor the remainder step
            ' runs for that value.
            Exit Sub
        End If

        ' iEMA only grows outside mode A, so in mode A this warning cannot appear. In the other
        ' modes it appears when the counted UMB amounts exceed the total.
        If iEMA > iBGK_BEL Then
            ' ASKText is rebuilt from keyed entries, with only T0 and B0 carrying text, and
            ' DollarStatus is reset to 0 before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Der umzulegende Betrag ist höher als die berechnete Umlage!")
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
            Call ASK()
        End If

        ' Modes A, M and P have no remainder row, so only the other VERTEILUNG values continue.
        If VERTEILUNG.Value = "A" Or VERTEILUNG.Value = "M" Or VERTEILUNG.Value = "P" Then
            Exit Sub
        End If

        ' Remainder is the total minus the sum of the UMB cells of all other rows read in the
        ' pass above.
        iEMA = iBGK_BEL - iEMA

        ' A negative remainder, which the warning above has already reported, leaves every row as
        ' it is.
        If iEMA < 0 Then
            Exit Sub
        End If

        Try
            For Each CR_R As UltraGridRow In KAANZ.Rows
                If CR_R.Cells("KOS").Value = Nothing Then
                Else
                    ' The first row whose NUMMER equals VERTEILUNG takes the whole remainder. A
                    ' total of 2,000.00 with 1,200.00 on the other rows gives UMB 800.00 and UMP
                    ' 40.00; on KOS 4,000 it gives BGP 20.00 and BGB 800.00.
                    If VERTEILUNG.Value = iBSStr(CR_R.Cells("NUMMER").Value).Trim Then
                        iBGK_KOS = iBSDec(CR_R.Cells("KOS").Value)
                        iBGB_UMP = 0.0
                        iBGB_UMB = iEMA
                        If iBGK_BEL <> 0 Then
                            iBGB_UMP = Math.Round(iBGB_UMB / iBGK_BEL * 100, 2, MidpointRounding.AwayFromZero)
                        End If
                        CR_R.Cells("UMB").Value = iBGB_UMB.ToString("###,###,##0.00")
                        CR_R.Cells("UMP").Value = iBGB_UMP.ToString("###,###,##0.00")
                        ' A zero KOS here makes the Decimal division throw DivideByZeroException.
                        ' The row then keeps its new UMB and UMP but not BGP or BGB, and the Catch
                        ' reports the exception.
                        iBGP = Math.Round(iBGB_UMB * 100 / iBGK_KOS, 2, MidpointRounding.AwayFromZero)
                        iBGB = Math.Round(iBGK_KOS * iBGP / 100, 2, MidpointRounding.AwayFromZero)
                        CR_R.Cells("BGB").Value = iBGB.ToString("###,###,##0.00")
                        CR_R.Cells("BGP").Value = iBGP.ToString("###,###,##0.00")
                        ' The sub ends after the first match, so a later row with the same NUMMER
                        ' is not touched.
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim ER As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds BGEIN as 99 empty input rows, with MAR False, ZEI 0 and the text columns blank.
    ''' StartMerker is True during the rebinding, so the AfterExitEditMode and AfterCellActivate
    ''' handlers ignore the events it raises.
    ''' </summary>
    Private Sub L_BGINI()
        StartMerker = True
        BGEIN.DataSource = Nothing
        BGEIN.DisplayLayout.ValueLists.Clear()
        Dim oDataTable As New DataTable

        With oDataTable
            .Columns.Add("MAR", GetType(Boolean))
            .Columns.Add("BEZ", GetType(String))
            .Columns.Add("ANZ", GetType(String))
            .Columns.Add("FAK", GetType(String))
            .Columns.Add("ERG", GetType(String))
            .Columns.Add("ZEI", GetType(Integer))
        End With
        Try
            For i As Integer = 1 To 99
                Dim oRow As DataRow = oDataTable.NewRow
                oRow("MAR") = False
                oRow("BEZ") = Nothing
                oRow("ANZ") = ""
                oRow("FAK") = ""
                oRow("ERG") = ""
                oRow("ZEI") = 0
                oDataTable.Rows.Add(oRow)
            Next
            BGEIN.DataSource = oDataTable
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim ER As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        StartMerker = False
    End Sub

    ''' <summary>
    ''' Compares the edited text with the stored value as decimals, so only a numeric difference in
    ''' ANZ or FAK sets MerkerÄnderung. Nothing in this handler resets the flag.
    ''' </summary>
    Private Sub BGEIN_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles BGEIN.BeforeExitEditMode

        Select Case BGEIN.ActiveCell.Column.Key
            Case "ANZ"
                If iBSDec(BGEIN.ActiveRow.Cells("ANZ").Text) <> iBSDec(BGEIN.ActiveRow.Cells("ANZ").Value) Then
                    MerkerÄnderung = True
                End If
            Case "FAK"
                If iBSDec(BGEIN.ActiveRow.Cells("FAK").Text) <> iBSDec(BGEIN.ActiveRow.Cells("FAK").Value) Then
                    MerkerÄnderung = True
                End If
            Case Else
        End Select
    End Sub
    Private Sub BGEIN_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGEIN.AfterExitEditMode

        ' Ignored while L_BGINI rebinds the grid.
        If StartMerker = True Then Exit Sub

        Try
            ' With no active cell, this property access throws, and the Catch ends the handler
            ' without a message.
            If BGEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Dim StrOrg As String = ""
        Dim strErg As String = ""
        Dim iErg1 As Decimal = 0
        Dim iErg2 As Decimal = 0
        Dim TEXT As System.Text.StringBuilder

        Select Case BGEIN.ActiveCell.Column.Key
            Case "ANZ"
                ' ANZ is normalised to two decimals before it is multiplied into ERG.
                BGEIN.ActiveRow.Cells("ANZ").Value = iBSDec(BGEIN.ActiveRow.Cells("ANZ").Value).ToString("###,##0.00")
                rechner1 = New rechnen
                StrOrg = iBSStr(BGEIN.ActiveRow.Cells("FAK").Value).Trim

                If StrOrg <> "" Then
                    ' A 0 is put before a leading comma and before any comma directly after an
                    ' operator or parenthesis. For example, ",5*3" becomes "0,5*3" and "5600*,5"
                    ' becomes "5600*0,5".
                    If StrOrg.Substring(0, 1) = "," Then
                        StrOrg = "0" & StrOrg
                    End If

                    TEXT = New System.Text.StringBuilder
                    TEXT.Append(StrOrg)
                    TEXT.Replace("+,", "+0,")
                    TEXT.Replace("-,", "-0,")
                    TEXT.Replace("*,", "*0,")
                    TEXT.Replace("/,", "/0,")
                    TEXT.Replace(":,", ":0,")
                    TEXT.Replace("(,", "(0,")
                    TEXT.Replace("),", ")0,")
                    StrOrg = TEXT.ToString
                End If
                strErg = ""
                If StrOrg = "" Then
                    ' An empty FAK is set to 1, but ERG is not recomputed in this branch and keeps
                    ' its earlier value.
                    BGEIN.ActiveRow.Cells("FAK").Value = 1
                Else
                    Dim STRIN() As String = StrOrg.Split(New [Char]() {" "c})
                    Try
                        ' Only the text before the first space is evaluated, and anything from an
                        ' "=" on is cut off. Both "5600*5 Gehalt" and "5600*5=28000" therefore
                        ' evaluate "5600*5". An "=" at the very start is not cut.
                        Dim Pos As Integer = STRIN(0).IndexOf("=")
                        If Pos > 0 Then
                            Dim STRIN1() As String = STRIN(0).Split(New [Char]() {"="c})
                            STRIN(0) = STRIN1(0)
                        End If
                        iErg1 = iBSDec(BGEIN.ActiveRow.Cells("ANZ").Value)
                        ' The factor and its product with ANZ are each rounded to two places away
                        ' from zero. A factor of 0.125 becomes 0.13, and with ANZ 3 that gives ERG
                        ' 0.39.
                        iErg2 = Math.Round(rechner1.Eval(STRIN(0), GRADEINGABEN), 2, MidpointRounding.AwayFromZero)
                        iErg2 = Math.Round(iErg2 * iErg1, 2, MidpointRounding.AwayFromZero)
                        BGEIN.ActiveRow.Cells("ERG").Value = iErg2.ToString("###,###,###,##0.00")

                    Catch ex As Exception
                    End Try

                End If
                ' In the ANZ branch an evaluation error is swallowed: ERG keeps its old value and
                ' the allocation is still recalculated.
                Call L_RECHNEN()
            Case "FAK"
                rechner1 = New rechnen
                ' Here the expression comes from the active cell, which is FAK itself. The
                ' remaining steps match the ANZ branch.
                StrOrg = iBSStr(BGEIN.ActiveCell.Value).Trim
                If StrOrg <> "" Then
                    If StrOrg.Substring(0, 1) = "," Then
                        StrOrg = "0" & StrOrg
                    End If

                    TEXT = New System.Text.StringBuilder
                    TEXT.Append(StrOrg)
                    TEXT.Replace("+,", "+0,")
                    TEXT.Replace("-,", "-0,")
                    TEXT.Replace("*,", "*0,")
                    TEXT.Replace("/,", "/0,")
                    TEXT.Replace(":,", ":0,")
                    TEXT.Replace("(,", "(0,")
                    TEXT.Replace("),", ")0,")
                    StrOrg = TEXT.ToString
                End If
                strErg = ""
                If StrOrg = "" Then
                    BGEIN.ActiveRow.Cells("FAK").Value = 1
                Else
                    Dim STRIN() As String = StrOrg.Split(New [Char]() {" "c})
                    Try
                        Dim Pos As Integer = STRIN(0).IndexOf("=")
                        If Pos > 0 Then
                            Dim STRIN1() As String = STRIN(0).Split(New [Char]() {"="c})
                            STRIN(0) = STRIN1(0)
                        End If
                        iErg1 = iBSDec(BGEIN.ActiveRow.Cells("ANZ").Value)
                        iErg2 = Math.Round(rechner1.Eval(STRIN(0), GRADEINGABEN), 2, MidpointRounding.AwayFromZero)
                        iErg2 = Math.Round(iErg2 * iErg1, 2, MidpointRounding.AwayFromZero)
                        BGEIN.ActiveRow.Cells("ERG").Value = iErg2.ToString("###,###,###,##0.00")

                    Catch ex As Exception
                        ' A failed evaluation shows an error message through ASK and exits, so,
                        ' unlike in the ANZ branch, L_RECHNEN does not run.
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
                        Call ASK()
                        Exit Sub
                    End Try

                End If
                Call L_RECHNEN()
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Entering a BEZ, ANZ or FAK cell sets a column-specific hint through iBS_SetStatusText and
    ''' opens the cell's editor at once. Other columns are left alone.
    ''' </summary>
    Private Sub BGEIN_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGEIN.AfterCellActivate

        ' Suppressed during L_BGINI, like the exit-edit handler, and a missing active cell ends
        ' the handler through the Catch below.
        If StartMerker = True Then Exit Sub

        Try
            If BGEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        Select Case BGEIN.ActiveCell.Column.Key
            Case "BEZ"
                Call iBS_SetStatusText("Bezeichnung, z.B. Bauleiter...")
                Call BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case "ANZ"
                Call iBS_SetStatusText("Anzahl, Faktor...")
                Call BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case "FAK"
                Call iBS_SetStatusText("Rechenansatz, z.B. 5600*5*0,50 Monatsgehalt x Monate x 50%")
                Call BGEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case Else
        End Select

    End Sub

End Class
