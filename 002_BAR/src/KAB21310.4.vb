' Writes the rows of the FOEIN grid into dtKABMED as measurement records and saves each one
' through daKABMED right after it is added. L_OK_21 and L_OK_22 build the same record layout and
' differ in when they stop, how KZ is filled and how formula 56 is stored. Both keep KeineTrigger
' True while they walk the grid from the top down to the row whose ADR equals LetzteAdresse. That
' row alone gets the factor, sign, comment, D value and "=" marker, and its address is stored in
' KABME310_LAD. A failed row or save shows a Fehlermeldung and ends the run, but rows saved before
' it stay saved.
Imports GL

Partial Friend Class KAB21310
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Felddefinitionen"

#End Region

#Region "Lokale Subs"
  ''' <summary>
  ''' This variant needs ADR, WE2 and WE3 filled. The first row missing one of them, or whose cells
  ''' cannot be read, ends the loop without a message, so the rows after it are not written.
  ''' </summary>
  Private Sub L_OK_21()
    Dim I As Integer = 0
    Dim ADR_z As String = ""
    Dim WE1_z As String = ""
    Dim WE2_z As String = ""
    Dim WE3_z As String = ""
    Dim WE4_z As String = ""

    ' Stays set for the whole loop. The Exit Sub paths set it back to False before returning.
    KeineTrigger = True

    For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
      Try
        If r.Cells("ADR").Value = "" Then
          Exit For
        End If
      Catch ex As Exception
        Exit For
      End Try

      Try
        If r.Cells("WE2").Value = "" Or r.Cells("WE3").Value = "" Then
          Exit For
        End If
      Catch ex As Exception
        Exit For
      End Try

      ' Called with the row's address as both arguments before the new record for that address is
      ' built.
      L_ME_LOE(r.Cells("ADR").Value, r.Cells("ADR").Value)


      If r.Activated = False Then
        r.Activated = True
      Else
        r.Activated = False
      End If

			Dim dtR As DataRow = dtKABMED.NewRow


      Try
        dtR.Item("FIRMA") = PR_FIRMA
        dtR.Item("PROJEKT") = PROJEKT_NR
        dtR.Item("BLATT") = BLATT.Value
        dtR.Item("ADRESSE") = r.Cells("ADR").Value
        dtR.Item("KTR") = KABME310_KTR
        dtR.Item("OZ") = KABME310_OZ_
        dtR.Item("MKZ") = 3
        dtR.Item("FORMEL") = KABME310_FNR

				' The text before the first "·" in the combo, trimmed, replaces KABME310_KTR, so
				' "4711 · Name" gives "4711". If the split or conversion throws, the KABME310_KTR
				' value set above stays.
				If tscb_KTR.Text <> "" Then
					Try
						Dim buf() = tscb_KTR.Text.Split("·"c)
						dtR.Item("KTR") = iBSStr(buf(0)).Trim
					Catch ex As Exception

					End Try
				End If

        dtR.Item("KZ") = KZ.Value
        dtR.Item("RZ1") = ""
        dtR.Item("RZ2") = ""
        dtR.Item("RZ3") = ""
        dtR.Item("RZ4") = ""
        dtR.Item("RZ5") = ""

        If r.Cells("WE2").Value = "" Then
          dtR.Item("WERT2") = System.DBNull.Value
        Else
          dtR.Item("WERT2") = iBSDec(r.Cells("WE2").Value)
        End If

        If r.Cells("WE3").Value = "" Then
          dtR.Item("WERT3") = System.DBNull.Value
        Else
          dtR.Item("WERT3") = iBSDec(r.Cells("WE3").Value)
        End If

        If r.Cells("WE4").Value = "" Then
          dtR.Item("WERT4") = System.DBNull.Value
        Else
          dtR.Item("WERT4") = iBSDec(r.Cells("WE4").Value)
        End If

        ' WE5 has its own Try, so a missing or unreadable WE5 cell stores DBNull instead of
        ' aborting the whole row.
        Try
          If r.Cells("WE5").Value = "" Then
            dtR.Item("WERT5") = System.DBNull.Value
          Else
            dtR.Item("WERT5") = iBSDec(r.Cells("WE5").Value)
          End If
        Catch ex As Exception
					dtR.Item("WERT5") = System.DBNull.Value
        End Try


        ' Only the LetzteAdresse row carries factor, sign, comment and WERT1. A negative factor is
        ' stored as its amount with VZ "-", so -2.5 gives FAKTOR 2.5 and VZ "-". A zero or
        ' positive factor leaves VZ unset.
        If r.Cells("ADR").Value = LetzteAdresse Then
          dtR.Item("KZ") = KZ.Value
          If iBSDec(FAKTOR.Value) < 0 Then
            dtR.Item("FAKTOR") = iBSDec(FAKTOR.Value) * -1
            dtR.Item("VZ") = "-"
          Else
            dtR.Item("FAKTOR") = iBSDec(FAKTOR.Value)
          End If
          dtR.Item("KOMMENTAR") = KOM_9.Value

          If D.Value = "" Then
						dtR.Item("WERT1") = System.DBNull.Value
          Else
            dtR.Item("WERT1") = iBSDec(D.Value)
          End If

          ' The "=" marker goes into RZ3 when WE5 is empty and into RZ5 otherwise, so its position
          ' depends on whether a fifth value exists.
          If r.Cells("WE5").Value = "" Then
  					dtR.Item("RZ3") = "="
					Else
  					dtR.Item("RZ5") = "="
				  End If
        End If

				dtR.Item("ERG") = iBSDec(r.Cells("ERG").Value)

        dtR.Item("DATUM") = Date.Today
				dtR.Item("ERFASSER") = AppVar.BENUTZER

				dtKABMED.Rows.Add(dtR)

				' The table is updated after each added row, not once at the end. A failure here
				' leaves earlier rows already written. The sub then resets KeineTrigger itself
				' because the reset after the loop is skipped.
				Try
					daKABMED.Update(dtKABMED)
				Catch ex As Exception
					Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
					KeineTrigger = False
					Exit Sub
				End Try

			Catch ex As Exception
        Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        KeineTrigger = False
        Exit Sub
      Finally

      End Try

      ' Reaching LetzteAdresse records it in KABME310_LAD and stops, so rows below it are never
      ' written.
      If r.Cells("ADR").Value = LetzteAdresse Then
        KABME310_LAD = LetzteAdresse
        Exit For
      End If

    Next
    KeineTrigger = False
  End Sub

  ''' <summary>
  ''' Uses the same record layout as L_OK_21 but skips the empty ADR/WE2/WE3 check, so every row is
  ''' written until LetzteAdresse is reached or an error occurs.
  ''' </summary>
  Private Sub L_OK_22()
    Dim I As Integer
    Dim ADR_z As String = ""
    Dim WE1_z As String = ""
    Dim WE2_z As String = ""
    Dim WE3_z As String = ""
    Dim WE4_z As String = ""

    Dim WERT5 As Decimal
    Dim ERG_z As Decimal

    KeineTrigger = True
    I = 0
    For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows

      L_ME_LOE(r.Cells("ADR").Value, r.Cells("ADR").Value)

      If r.Activated = False Then
        r.Activated = True
      Else
        r.Activated = False
      End If

			Dim dtR As DataRow = dtKABMED.NewRow


      Try
        dtR.Item("FIRMA") = PR_FIRMA
        dtR.Item("PROJEKT") = PROJEKT_NR
        dtR.Item("BLATT") = BLATT.Value
        dtR.Item("ADRESSE") = r.Cells("ADR").Value
        dtR.Item("KTR") = KABME310_KTR
        dtR.Item("OZ") = KABME310_OZ_
        dtR.Item("MKZ") = 3

				If tscb_KTR.Text <> "" Then
					Try
						Dim buf() = tscb_KTR.Text.Split("·"c)
						dtR.Item("KTR") = iBSStr(buf(0)).Trim
					Catch ex As Exception

					End Try
				End If

        ' Formula 56 is stored as 91 in this variant. Any other KABME310_FNR is stored unchanged.
        If KABME310_FNR = 56 Then
          dtR.Item("FORMEL") = 91
        Else
          dtR.Item("FORMEL") = KABME310_FNR
        End If

        dtR.Item("RZ1") = ""
        dtR.Item("RZ2") = ""
        dtR.Item("RZ3") = ""
        dtR.Item("RZ4") = ""
        dtR.Item("RZ5") = ""


        If r.Cells("WE2").Value = "" Then
          dtR.Item("WERT2") = System.DBNull.Value
        Else
          dtR.Item("WERT2") = iBSDec(r.Cells("WE2").Value)
        End If

        If r.Cells("WE3").Value = "" Then
          dtR.Item("WERT3") = System.DBNull.Value
        Else
          dtR.Item("WERT3") = iBSDec(r.Cells("WE3").Value)
        End If


        ' WE4 is guarded here as well, so a missing WE4 cell yields DBNull instead of ending the
        ' run.
        Try
          If r.Cells("WE4").Value = "" Then
            dtR.Item("WERT4") = System.DBNull.Value
          Else
            dtR.Item("WERT4") = iBSDec(r.Cells("WE4").Value)
          End If
        Catch ex As Exception
          dtR.Item("WERT4") = System.DBNull.Value
        End Try

        Try
          If r.Cells("WE5").Value = "" Then
            dtR.Item("WERT5") = System.DBNull.Value
          Else
            dtR.Item("WERT5") = iBSDec(r.Cells("WE5").Value)
          End If
        Catch ex As Exception
          dtR.Item("WERT5") = System.DBNull.Value
        End Try


        If r.Cells("ADR").Value = LetzteAdresse Then
					' Unlike L_OK_21, KZ is set only on the LetzteAdresse row, and every other row
					' leaves KZ unset.
					dtR.Item("KZ") = KZ.Value
				  If iBSDec(FAKTOR.Value) < 0 Then
            dtR.Item("FAKTOR") = iBSDec(FAKTOR.Value) * -1
						dtR.Item("VZ") = "-"
					Else
            dtR.Item("FAKTOR") = iBSDec(FAKTOR.Value)
				  End If
				  dtR.Item("KOMMENTAR") = KOM_9.Value

				  If D.Value = "" Then
            dtR.Item("WERT1") = System.DBNull.Value
          Else
            dtR.Item("WERT1") = iBSDec(D.Value)
          End If

          If r.Cells("WE5").Value = "" Then
            dtR.Item("RZ3") = "="
          Else
            dtR.Item("RZ5") = "="
          End If
        End If

        dtR.Item("ERG") = iBSDec(r.Cells("ERG").Value)

        dtR.Item("DATUM") = Date.Today
        dtR.Item("ERFASSER") = AppVar.BENUTZER

			  dtKABMED.Rows.Add(dtR)

				Try
					daKABMED.Update(dtKABMED)
				Catch ex As Exception
					Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
					KeineTrigger = False
					Exit Sub
				End Try

			Catch ex As Exception
        Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        KeineTrigger = False
        Exit Sub
      Finally

      End Try

      If r.Cells("ADR").Value = LetzteAdresse Then
        KABME310_LAD = LetzteAdresse
        Exit For
      End If

    Next
    KeineTrigger = False
  End Sub

#End Region

End Class
