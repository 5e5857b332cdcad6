' Saves the edited material master record back to the KASMAT table. It then writes a changed
' per-unit price to the matching material lines in KASEKT and refreshes the material's row in the
' MAANZ grid. L_SPEICHERN loads the one KASMAT row for company, catalog and number, overwrites its
' columns from the form controls and writes it through daKASMAT. If that save fails, the method
' stops after the error message, so KASEKT and the grid are left untouched. KPREIS_NEU, set during
' the save, is the value the KASEKT step compares and writes.
Imports System.Math
Imports GL
Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"
    ''' <summary>
    ''' The order matters: KASEKT and the grid are only reached after the KASMAT update has gone
    ''' through without an exception.
    ''' </summary>
    Sub L_SPEICHERN()

        'Update Datatable
        Dim cmdKASMAT As New Odbc.OdbcCommand
        cmdKASMAT.Parameters.Clear()

        Try
            'Kopfdaten 
            cmdKASMAT.Connection = cnnPGMKAIBS
            ' Company, catalog and number are expected to select one record; only Rows(0) is
            ' edited and written back.
            cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.MA_FIRMA
            cmdKASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdKASMAT.CommandType = CommandType.Text
            daKASMAT.SelectCommand = cmdKASMAT
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If (Not (cmdKASMAT Is Nothing)) Then
                cmdKASMAT.Dispose()
            End If
        End Try

        Dim BEZ As String = ""
        'speichern 
        Try

            ' When the lookup returned no row, Rows(0) throws here and the method ends through
            ' Exit Sub after the error message.
            dtKASMAT.Rows(0).Item("KBEZ") = iBSStr(KBEZ.Value).Trim
            BEZ = iBSStr(KBEZ.Value).Trim

            ' The old price is kept only when the price changed and the previous one was above
            ' zero; e.g. 12.00 to 13.50 stores 12.00 in KPREIS_ALT, while 0 to 13.50 leaves
            ' KPREIS_ALT as it was.
            If iBSDec(KPREIS.Value) <> iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) And
                iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) > 0 Then
                dtKASMAT.Rows(0).Item("KPREIS_ALT") = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
            End If
            dtKASMAT.Rows(0).Item("KPREIS") = iBSDec(KPREIS.Value)

            ' The radio buttons give the unit the entered price covers; KPREIS_NEU becomes the
            ' price for one unit, rounded to 2 places away from zero, and MEI stores 1, 2 or 3 for
            ' 10, 100 or 1000, or 0 when none is checked. Example: 25.55 per 100 gives 0.2555,
            ' stored as 0.26.
            If RB_10.Checked = True Then
                KPREIS_NEU.Value = Math.Round(KPREIS.Value / 10, 2, MidpointRounding.AwayFromZero)
                dtKASMAT.Rows(0).Item("MEI") = 1
            ElseIf RB_100.Checked = True Then
                KPREIS_NEU.Value = Math.Round(KPREIS.Value / 100, 2, MidpointRounding.AwayFromZero)
                dtKASMAT.Rows(0).Item("MEI") = 2
            ElseIf RB_1000.Checked = True Then
                KPREIS_NEU.Value = Math.Round(KPREIS.Value / 1000, 2, MidpointRounding.AwayFromZero)
                dtKASMAT.Rows(0).Item("MEI") = 3
            Else
                KPREIS_NEU.Value = KPREIS.Value
                dtKASMAT.Rows(0).Item("MEI") = 0
            End If

            dtKASMAT.Rows(0).Item("RAB_PRO") = iBSDec(RAB_PRO.Value)
            dtKASMAT.Rows(0).Item("RAB_DM") = iBSDec(RAB_DM.Value)
            dtKASMAT.Rows(0).Item("ME") = iBSStr(H_ME.Value).Trim

            Try
                ' A MinValue date leaves the stored KPREIS_VOM unchanged, and a conversion error
                ' is swallowed with the same result.
                If iBSDate(KPREIS_VOM.Value) = Date.MinValue Then
                Else
                    dtKASMAT.Rows(0).Item("KPREIS_VOM") = iBSDate(KPREIS_VOM.Value)
                End If
            Catch ex As Exception

            End Try

            dtKASMAT.Rows(0).Item("SAKO") = iBSInt(SAKO.Value)
            dtKASMAT.Rows(0).Item("ELKO") = iBSInt(ELKO.Value)
            dtKASMAT.Rows(0).Item("KOST") = iBSInt(KOST.Value)
            dtKASMAT.Rows(0).Item("SACH_KTO") = iBSInt(SACH_KTO.Value)
            dtKASMAT.Rows(0).Item("KA") = iBSStr(KA.Value).Trim
            dtKASMAT.Rows(0).Item("WG") = iBSStr(WG.Value).Trim
            dtKASMAT.Rows(0).Item("UST") = iBSInt(UST.Value)
            dtKASMAT.Rows(0).Item("TEXT") = iBSStr(KOM.Value).Trim
            dtKASMAT.Rows(0).Item("PREIS_RP") = iBSDec(KPREIS_FRM.Value)

            ' All column changes reach the database in this one Update; an exception here also
            ' ends the method before KASEKT is touched.
            daKASMAT.Update(dtKASMAT)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        'Abfrage ob KALKULATIONEN mit noch nicht berechneten Stammkalkulationen [KASMAT] vorhanden sind
        If KPREIS_NEU.Value <> KPREIS_ORG Then

            ' Runs only when the per-unit price differs from KPREIS_ORG; the rows come from
            ' company TL_FIRMA, ART "M" and STAMM equal to the material number.
            Dim cmdKASEKT As New Odbc.OdbcCommand
            cmdKASEKT.Parameters.Clear()

            Try
                cmdKASEKT.Connection = cnnPGMKAIBS
                cmdKASEKT.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND ART = ? AND STAMM = ?"
                cmdKASEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                cmdKASEKT.Parameters.Add("ART", Odbc.OdbcType.Char).Value = "M"
                cmdKASEKT.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                cmdKASEKT.CommandType = CommandType.Text
                daKASEKT.SelectCommand = cmdKASEKT
                dtKASEKT = New DataTable
                dtKASEKT.Clear()
                daKASEKT.Fill(dtKASEKT)

                If dtKASEKT.Rows.Count > 0 Then

                    ' Every material line (ART "M") of this number gets the per-unit price, not the
                    ' entered price. The count in the message is the number of these rows.
                    For ZZ As Integer = 0 To dtKASEKT.Rows.Count - 1
                        dtKASEKT.Rows(ZZ)!KOS = KPREIS_NEU.Value
                    Next ZZ
                    ' All changed rows are written together after the loop.
                    daKASEKT.Update(dtKASEKT)

                    ' ASKText is rebuilt from empty: T0 carries the count message, B0 is the
                    ' single OK button, and the other text and button entries are blank;
                    ' DollarStatus is reset to 0 before ASK is called.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden '" & dtKASEKT.Rows.Count & "' Stammteilleistungen [EKT's] mit dem eingegebenen Materialpreis aktualisiert!")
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

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fm As New Fehlermeldung(st, ex, False, "")
            Finally
                If (Not (cmdKASEKT Is Nothing)) Then
                    cmdKASEKT.Dispose()
                End If
            End Try
        End If

        'Menge eines Materials neu eintragen und berechnen    
        L_ANZ()

        ' Only the first grid row whose MNR matches the number is refreshed, then the loop ends;
        ' an exception on that row is swallowed.
        For Each MAArow As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows

            If iBSStr(MAArow.Cells("MNR").Value).Trim = H_NUMMER.Value Then
                Try
                    'Daten auf Form übergeben
                    MAArow.Cells("BEZ").Value = iBSStr(KBEZ.Value).Trim                  'Text
                    MAArow.Cells("ME_").Value = iBSStr(H_ME.Value).Trim                  'Einheit
                    MAArow.Cells("EPN").Value = iBSDec(KPREIS.Value).ToString("###,###,##0.00")                 'Materialpreis
                    MAArow.Cells("PRO").Value = iBSDec(RAB_PRO.Value).ToString("###,###,##0.00")                  '%

                    ' The net price is computed from the just-formatted cell values, read back as
                    ' decimals.
                    Dim Preis As Decimal = iBSDec(MAArow.Cells("EPN").Value)
                    Dim Prozent As Decimal = iBSDec(MAArow.Cells("PRO").Value)
                    ' Example: a price of 12.50 at 10 percent gives 12.50 - 1.25 = 11.25; a zero
                    ' result is shown as an empty cell.
                    MAArow.Cells("EPB").Value = Math.Round(Preis - Preis * Prozent / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")            'Einzelpreis
                    If iBSDec(MAArow.Cells("EPB").Value) = 0 Then
                        MAArow.Cells("EPB").Value = ""
                    End If

                    ' The price date is written as day/month/year text.
                    MAArow.Cells("VOM").Value = iBSDate(KPREIS_VOM.Value).ToString("dd/MM/yyyy")  'Preis vom 
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        H_NUMMER.Focus()

    End Sub

#End Region

End Class
