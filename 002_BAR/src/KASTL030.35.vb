' Handles the moment the user leaves a cell in the EKANZ grid and acts on the column that was
' edited. A master-data type entered in ART is looked up with L_LESE_KASSDA. The lookup leaves a
' table code in AusTabelle ("M", "G" or "L"), and that code decides which side panel is shown and
' which loader (L_LESE_KASMAT, L_LESE_KASGER, L_LESE_KASLON) reads the item number typed into SNR.
' KA_ checks a cost type with L_LESE_KASKOA, EIN formats the quantity according to that cost type,
' and RAF and RAL evaluate a formula into FAK and LEI. DollarStatus carries each lookup's result
' and is set back to 0 once handled; ArtOrg and letzte_ka carry the last accepted type and cost
' type from row to row.
Imports System.Text
Imports VB = Microsoft.VisualBasic

Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Imports GL

Partial Class KASTL030
  Inherits iBSForm

  ''' <summary>
  ''' Runs once per cell edit and dispatches on the column key of the active cell; BEZ, ME_ and KOF
  ''' have empty cases, so leaving them does nothing.
  ''' </summary>
  Private Sub EKANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles EKANZ.AfterExitEditMode

    ' With no active cell, reading its column throws, and the handler simply returns.
    Try
      If EKANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
    Catch ex As Exception
      Exit Sub
    Finally

    End Try


    Select Case EKANZ.ActiveCell.Column.Key
      Case "BEZ"
      Case "ART"
        ' Cleared before the lookup so a table code left from an earlier row cannot survive a
        ' lookup that fails.
        AusTabelle = ""
        ' An empty type leaves the row untouched.
        If GL.iBSStr(EKANZ.ActiveCell.Value).Trim = "" Then Exit Sub

        ' Re-entering the same type as ArtOrg only reloads the type data and returns, so the row's
        ' cells are not cleared and the cursor does not move.
        If EKANZ.ActiveCell.Value = ArtOrg Then 'wird vielleicht nicht gebraucht???
          Call L_LESE_KASSDA(ArtOrg)
          DollarStatus = 0
          Exit Sub
        End If
        '
        'hier springt er auch rein, wenn man etwas von links nach rechts in die Gruppen-Box schiebt
        '
        Call L_LESE_KASSDA(GL.iBSStr(EKANZ.ActiveCell.Value).Trim)

        ' A negative DollarStatus is treated as "type not found". The message is built in ASKText
        ' with text slot T0, button B0 "OK", all other slots blank and BI "F", then shown by ASK.
        If DollarStatus < 0 Then
          ASKText = ""
          PutItemID(ASKText, "T0", "Die Stammdatenart '" & GL.iBSStr(EKANZ.ActiveCell.Value).Trim & "' ist nicht vorhanden!")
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

          ' The unknown type is removed from the cell.
          EKANZ.ActiveCell.Value = ""
          Exit Sub
        End If

        ' The default cost type comes from column KA of the first dtKASSDA row, except for table
        ' "G", where the previous letzte_ka is kept.
        If Not AusTabelle = "G" Then
          letzte_ka = GL.iBSStr(dtKASSDA.Rows(0).Item("KA")).Trim
        End If

        ' Exactly one panel is shown and its checkbox is ticked; for any other code, panel
        ' visibility stays as it was.
        If AusTabelle = "M" Then
          MAANZ.Show()
          GEANZ.Hide()
          LOANZ.Hide()
          CB_MA.Checked = True
          CB_GE.Checked = False
          CB_LO.Checked = False
        ElseIf AusTabelle = "G" Then
          GEANZ.Show()
          MAANZ.Hide()
          LOANZ.Hide()
          CB_GE.Checked = True
          CB_MA.Checked = False
          CB_LO.Checked = False
        ElseIf AusTabelle = "L" Then
          LOANZ.Show()
          MAANZ.Hide()
          GEANZ.Hide()
          CB_LO.Checked = True
          CB_GE.Checked = False
          CB_MA.Checked = False
        End If

        ' ArtOrg becomes the accepted type; SNR uses it to fill rows whose ART is empty.
        ArtOrg = GL.iBSStr(EKANZ.ActiveCell.Value).Trim

        ' A new type invalidates the row's previous item data, so the text cells are blanked and
        ' STD and EP_ are set to 0.
        With EKANZ.ActiveRow
          .Cells("SNR").Value = ""
          .Cells("BEZ").Value = ""
          .Cells("ME_").Value = ""
          .Cells("KA_").Value = ""
          .Cells("EIN").Value = ""
          .Cells("KOF").Value = ""
          .Cells("RAF").Value = ""
          .Cells("RAL").Value = ""
          .Cells("BFA").Value = ""
          .Cells("STD").Value = 0
          .Cells("EP_").Value = 0
        End With
        ' Moves the cursor to the cell below and activates it.
        EKANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        EKANZ.PerformAction(UltraGridAction.ActivateCell, False, False)
      Case "SNR"
        Dim i As Integer

        ' The row index is kept because the loaders receive it, and the active cell is later set
        ' through Rows(i).
        i = EKANZ.ActiveRow.Index

        If GL.iBSStr(EKANZ.ActiveCell.Value).Trim = "" Then Exit Sub
        ' Values starting with "#" are left alone. Substring is reached only for a non-empty
        ' trimmed value.
        If GL.iBSStr(EKANZ.ActiveCell.Value).Trim.Substring(0, 1) = "#" Then Exit Sub

        ' A row without a type inherits ArtOrg.
        If EKANZ.ActiveRow.Cells("ART").Value = "" Then EKANZ.ActiveRow.Cells("ART").Value = ArtOrg
        '
        'hier springt er auch rein, wenn man etwas von links nach rechts in die Gruppen-Box schiebt
        '
        Call L_LESE_KASSDA(GL.iBSStr(EKANZ.ActiveRow.Cells("ART").Value).Trim)

        Try
          If AusTabelle = "M" Then
            StartMerker = True
            Call L_LESE_KASMAT(GL.iBSStr(EKANZ.ActiveCell.Value).Trim, i)
            ' On success the cursor jumps to EIN. On failure the item number is cleared and the
            ' cursor returns to SNR of the same row.
            If DollarStatus = 0 Then
              EKANZ.ActiveCell = EKANZ.Rows(i).Cells("EIN")
            Else
              EKANZ.ActiveCell.Value = ""
              EKANZ.ActiveCell = EKANZ.Rows(i).Cells("SNR")
              DollarStatus = 0
            End If
            StartMerker = False
          ElseIf AusTabelle = "G" Then
            StartMerker = True
            Call L_LESE_KASGER(GL.iBSStr(EKANZ.ActiveCell.Value).Trim, i)
            ' For "G" a successful load leaves the cursor where it is.
            If DollarStatus = 0 Then
            Else
              EKANZ.ActiveCell.Value = ""
              EKANZ.ActiveCell = EKANZ.Rows(i).Cells("SNR")
              DollarStatus = 0
            End If
            StartMerker = False
          ElseIf AusTabelle = "L" Then
            StartMerker = True
            Call L_LESE_KASLON(GL.iBSStr(EKANZ.ActiveCell.Value).Trim, i)
            If DollarStatus = 0 Then
              EKANZ.ActiveCell = EKANZ.Rows(i).Cells("EIN")
            Else
              EKANZ.ActiveCell.Value = ""
              EKANZ.ActiveCell = EKANZ.Rows(i).Cells("SNR")
              DollarStatus = 0
            End If
            StartMerker = False
          Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Stammdatenart eingegeben!")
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
          End If

        Catch ex As Exception

          ' Any exception raised by the loaders shows the same "no type" message.
          ASKText = ""
          PutItemID(ASKText, "T0", "Sie haben keine Stammdatenart eingegeben!")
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


      Case "ME_"

      Case "KA_"

        Try
          ' For "G" with an item number already filled, KA_ is skipped and the cursor moves down.
          ' An exception from this check is swallowed and normal validation continues.
          If AusTabelle = "G" And EKANZ.ActiveRow.Cells("SNR").Value <> "" Then
            EKANZ.PerformAction(UltraGridAction.BelowCell, True, True)
            EKANZ.PerformAction(UltraGridAction.ActivateCell, False, False)
            Exit Sub
          End If
        Catch ex As Exception

        End Try


        ' With no remembered cost type, "1" is used.
        If letzte_ka = "" Then
          letzte_ka = "1"
        End If

        ' An empty KA_ takes the last cost type; for example, a previous row with "3" turns a
        ' blank here into "3".
        If GL.iBSStr(EKANZ.ActiveCell.Value).Trim = "" Then
          EKANZ.ActiveRow.Cells("KA_").Value = letzte_ka
        End If

        ' Also fills dtKASKOA, which the EIN case reads.
        Call L_LESE_KASKOA(GL.iBSStr(EKANZ.ActiveCell.Value).Trim)

        If DollarStatus < 0 Then
          ASKText = ""
          PutItemID(ASKText, "T0", "Die Kostenart '" & GL.iBSStr(EKANZ.ActiveCell.Value).Trim & "' ist nicht vorhanden!")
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

          ' An unknown cost type is replaced with "1" and KA_ is activated again for correction.
          EKANZ.ActiveCell.Value = "1"
          EKANZ.ActiveRow.Cells("KA_").Activated = True
          EKANZ.PerformAction(UltraGridAction.ActivateCell, False, False)
          Exit Sub
        End If

        ' Remembered as the default for the next row.
        letzte_ka = GL.iBSStr(EKANZ.ActiveCell.Value).Trim

      Case "EIN"

        Try
          ' A cost type whose ART is "S" gets four decimals, any other two. For example, 1234.5
          ' becomes 1,234.5000 or 1,234.50, using the current culture's separators.
          If GL.iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim = "S" Then
            EKANZ.ActiveCell.Value = GL.iBSDec(EKANZ.ActiveCell.Value).ToString("###,###,##0.0000")
          Else
            EKANZ.ActiveCell.Value = GL.iBSDec(EKANZ.ActiveCell.Value).ToString("###,###,##0.00")
          End If
        Catch ex As Exception
          ' If dtKASKOA has no row, or reading it fails, two decimals are used.
          EKANZ.ActiveCell.Value = GL.iBSDec(EKANZ.ActiveCell.Value).ToString("###,###,##0.00")
        End Try

        ' Without a cost type the quantity is cleared.
        If EKANZ.ActiveRow.Cells("KA_").Value = "" Then EKANZ.ActiveCell.Value = ""

      Case "KOF"

      Case "RAF"

        ' faktor starts at 1 and is written to FAK after the evaluation, so a failed evaluation
        ' leaves FAK at 1.
        Dim faktor As Decimal = 1.0

        rechner1 = New rechnen
        Dim ansatz As String
        Dim str As String
        ansatz = GL.iBSStr(EKANZ.ActiveCell.Value)
        If Not ansatz = "" Then
          ' Adds a leading zero before a decimal comma: ",5" becomes "0,5", and operator pairs
          ' like "2*,5" become "2*0,5".
          If ansatz.Substring(0, 1) = "," Then
            ansatz = "0" & ansatz
          End If
          Dim sb As New System.Text.StringBuilder
          sb.Append(ansatz)
          sb.Replace("+,", "+0,")
          sb.Replace("-,", "-0,")
          sb.Replace("*,", "*0,")
          sb.Replace("/,", "/0,")
          sb.Replace(":,", ":0,")
          sb.Replace("(,", "(0,")
          sb.Replace("),", ")0,")
          ansatz = sb.ToString
        End If
        ' str stays empty, so RAF receives the normalised formula.
        str = ""
        If ansatz = "" Then
          EKANZ.ActiveRow.Cells("FAK").Value = 1
        Else
          ' in den ersten wert muessen alle operatoren (+-*/ etc.) ...
          Dim strArr As String()
          ' Only the first space-separated token is evaluated; "2*0,5 =GEWERT" evaluates "2*0,5".
          strArr = ansatz.Split(" "c)
          Try
            ' ... enthalten sein
            Dim m As Integer = strArr(0).IndexOf("=")
            ' Keeps the part before "=". An "=" at position 0 gives m = 0, so the token is passed
            ' unchanged.
            If m > 0 Then
              ' und das isotruemmer, da das "=GEWERT" als zweites eingegeben wird
              Dim strArrLeft As String()
              strArrLeft = strArr(0).Split("="c)
              strArr(0) = strArrLeft(0)
            End If
            ' Rounded to four decimals with halves away from zero: 0.12345 gives 0.1235.
            faktor = Math.Round(rechner1.Eval(strArr(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
            If str = "" Then
              EKANZ.ActiveRow.Cells("RAF").Value = ansatz
            Else
              Try
                EKANZ.ActiveRow.Cells("RAF").Value = str & " " & strArr(1)
              Catch ex As Exception
                EKANZ.ActiveRow.Cells("RAF").Value = str
              End Try
            End If
            EKANZ.ActiveRow.Cells("FAK").Value = faktor

          Catch ex As Exception
            ' With tsm_PV checked, the error is silent and the method exits before FAK is written,
            ' so FAK keeps its old value.
            If tsm_PV.Checked Then
              Exit Sub
            End If

            Dim letzteZeile As Integer
            letzteZeile = EKANZ.ActiveRow.Index
            ' Same message layout as elsewhere, but here with BI "W".
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Auswerten des Ansatzes!")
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
            ' Clears the formula and returns the cursor to RAF of the same row; FAK is then set to
            ' 1 below.
            EKANZ.ActiveCell.Value = ""
            EKANZ.ActiveCell = EKANZ.Rows(letzteZeile).Cells("RAF")
            DollarStatus = 0
          End Try
        End If
        EKANZ.ActiveRow.Cells("FAK").Value = faktor

      Case "RAL"

        ' Same steps as RAF, but the result goes to LEI.
        Dim faktor As Decimal = 1.0
        rechner1 = New rechnen
        Dim ansatz As String
        Dim str As String
        ansatz = GL.iBSStr(EKANZ.ActiveCell.Value)
        If Not ansatz = "" Then
          If ansatz.Substring(0, 1) = "," Then
            ansatz = "0" & ansatz
          End If
          Dim sb As New System.Text.StringBuilder
          sb.Append(ansatz)
          sb.Replace("+,", "+0,")
          sb.Replace("-,", "-0,")
          sb.Replace("*,", "*0,")
          sb.Replace("/,", "/0,")
          sb.Replace(":,", ":0,")
          sb.Replace("(,", "(0,")
          sb.Replace("),", ")0,")
          ansatz = sb.ToString
        End If
        str = ""
        If ansatz = "" Then
          EKANZ.ActiveRow.Cells("LEI").Value = 1
        Else
          ' in den ersten wert muessen alle operatoren (+-*/ etc.) ...
          Dim strArr As String()
          strArr = ansatz.Split(" "c)
          Try
            ' ... enthalten sein
            Dim m As Integer = strArr(0).IndexOf("=")
            If m > 0 Then
              ' und das isotruemmer, da das "=GEWERT" als zweites eingegeben wird
              Dim strArrLeft As String()
              strArrLeft = strArr(0).Split("="c)
              strArr(0) = strArrLeft(0)
            End If
            faktor = Math.Round(rechner1.Eval(strArr(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
            If str = "" Then
              EKANZ.ActiveRow.Cells("RAL").Value = ansatz
            Else
              Try
                EKANZ.ActiveRow.Cells("RAL").Value = str & " " & strArr(1)
              Catch ex As Exception
                EKANZ.ActiveRow.Cells("RAL").Value = str
              End Try
            End If
            EKANZ.ActiveRow.Cells("LEI").Value = faktor

          Catch ex As Exception
            ' With tsm_PV checked, LEI keeps its old value.
            If tsm_PV.Checked Then
              Exit Sub
            End If

            Dim letzteZeile As Integer
            letzteZeile = EKANZ.ActiveRow.Index
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Auswerten des Ansatzes!")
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
            ' Unlike RAF, this message uses BI "F".
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()

            ' Clears the formula and returns the cursor to RAL of the same row.
            EKANZ.ActiveCell.Value = ""
            EKANZ.ActiveCell = EKANZ.Rows(letzteZeile).Cells("RAL")
            DollarStatus = 0

          End Try
        End If
        ' After a failed evaluation LEI becomes 1.
        EKANZ.ActiveRow.Cells("LEI").Value = faktor

    End Select

  End Sub

End Class
