' Extends the form with a save routine and two catalog-selection handlers. L_SPEICHERN_215 reads
' row 0 of TLEIN and the nine KA cells of EK215, calls L_LOE_TL, then adds one dtKABEKT row per
' nonzero KA value and one dtKABTL row, sending each to the database through its adapter right
' after adding it. It then recomputes via the KAS210 calls, reloads the entry and display routines
' and scrolls TLEKT back to the saved number. The flag speichern_aktiv is set while the save runs.
' Both dropdown handlers query KASKAT over ODBC with TYP G or T, show an error if nothing is
' found, and otherwise switch the checkboxes and rebuild the matching tree.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABEN220
  Inherits CYLARIA.ENTW.iBS.iBSForm

  '**************


#Region "SPEICHERN_215"

  Sub L_SPEICHERN_215()

    ' G_POS and G_IND, tested next, are passed here together with OZAktuell, so the test sees
    ' their values after this call.
    KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
    ' Uses Or, so both sides are evaluated; an empty position or an index of HT asks for
    ' confirmation before anything is written.
    If G_POS = "" Or G_IND = "HT" Then
      ' ASKText is reset and then filled key by key through PutItemID; T0 carries the message, B0
      ' and B1 the two button captions, and BI is W here while the error dialogs below use F.
      ASKText = ""
      PutItemID(ASKText, "T0", "Achtung: Sie wollen Daten für eine Stufe oder eine Hinweisposition speichern!")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "Abbruch")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "W")
      ' DollarStatus is zeroed before ASK so the value read afterwards comes from this dialog;
      ' anything above 1 ends the save with nothing written, so only 0 or 1 continues.
      DollarStatus = 0
      ASK()
      If DollarStatus > 1 Then
        Exit Sub
      End If
    End If
    '-------------------------

    speichern_aktiv = True
    Cursor.Current = Cursors.WaitCursor

    ' A number of 0 is replaced by 1 so the rows below never carry TL 0; the value is kept in
    ' akt_tn because NR_ is overwritten with TLAktuell later and the old number is needed to find
    ' the row in TLEKT.
    If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
      TLEIN.Rows(0).Cells("NR_").Value = 1
    End If

    Dim akt_tn As Integer = CInt(TLEIN.Rows(0).Cells("NR_").Value)

    ' Runs before any row is added, so its effect happens ahead of the inserts below.
    L_LOE_TL()

    Dim neuer_Akt_Eintrag As DataRow

    ' iBSDec turns each EK215 cell of row 0 into a Decimal; KA1 through KA9 map to records
    ' numbered 1 to 9 below.
    Dim Abs1 As Decimal = iBSDec(EK215.Rows(0).Cells("KA1").Value)
    Dim Abs2 As Decimal = iBSDec(EK215.Rows(0).Cells("KA2").Value)
    Dim Abs3 As Decimal = iBSDec(EK215.Rows(0).Cells("KA3").Value)
    Dim Abs4 As Decimal = iBSDec(EK215.Rows(0).Cells("KA4").Value)
    Dim Abs5 As Decimal = iBSDec(EK215.Rows(0).Cells("KA5").Value)
    Dim Abs6 As Decimal = iBSDec(EK215.Rows(0).Cells("KA6").Value)
    Dim Abs7 As Decimal = iBSDec(EK215.Rows(0).Cells("KA7").Value)
    Dim Abs8 As Decimal = iBSDec(EK215.Rows(0).Cells("KA8").Value)
    Dim Abs9 As Decimal = iBSDec(EK215.Rows(0).Cells("KA9").Value)

    ' Record 1 alone stores its value in STD with KOS 0; records 2 to 9 store theirs in KOS with
    ' STD 0. All use NR equal to the KA code, FAK, LEI and KOF of 1 and GRUPPE 0. Example: KA1 =
    ' 2.5 and KA3 = 40 with the rest 0 give two rows, NR 1 with STD 2.5 and NR 3 with KOS 40.
    If Abs1 <> 0 Then   ' bei Abzug 1
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 1
      neuer_Akt_Eintrag("KA") = "1"
      neuer_Akt_Eintrag("KOS") = 0
      neuer_Akt_Eintrag("STD") = Abs1
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      ' Update follows each Add, so every row reaches the database on its own; these inserts lie
      ' outside the Try below, so an exception from them is not handled in this method.
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs2 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 2
      neuer_Akt_Eintrag("KA") = "2"
      neuer_Akt_Eintrag("KOS") = Abs2
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs3 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 3
      neuer_Akt_Eintrag("KA") = "3"
      neuer_Akt_Eintrag("KOS") = Abs3
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs4 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 4
      neuer_Akt_Eintrag("KA") = "4"
      neuer_Akt_Eintrag("KOS") = Abs4
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs5 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 5
      neuer_Akt_Eintrag("KA") = "5"
      neuer_Akt_Eintrag("KOS") = Abs5
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs6 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 6
      neuer_Akt_Eintrag("KA") = "6"
      neuer_Akt_Eintrag("KOS") = Abs6
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs7 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 7
      neuer_Akt_Eintrag("KA") = "7"
      neuer_Akt_Eintrag("KOS") = Abs7
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs8 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 8
      neuer_Akt_Eintrag("KA") = "8"
      neuer_Akt_Eintrag("KOS") = Abs8
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    If Abs9 <> 0 Then
      neuer_Akt_Eintrag = dtKABEKT.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      neuer_Akt_Eintrag("TL") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("NR") = 9
      neuer_Akt_Eintrag("KA") = "9"
      neuer_Akt_Eintrag("KOS") = Abs9
      neuer_Akt_Eintrag("STD") = 0
      neuer_Akt_Eintrag("FAK") = 1
      neuer_Akt_Eintrag("LEI") = 1
      neuer_Akt_Eintrag("KOF") = 1
      neuer_Akt_Eintrag("GRUPPE") = 0
      dtKABEKT.Rows.Add(neuer_Akt_Eintrag)
      daKABEKT.Update(dtKABEKT)
    End If

    ' Only the dtKABTL insert is guarded; on failure the flag is cleared, an error dialog is shown
    ' and the method ends before the totals and the display are refreshed.
    Try
      '------------------------------------  Akt_tl_Eintrag
      neuer_Akt_Eintrag = dtKABTL.NewRow
      neuer_Akt_Eintrag("FIRMA") = PR_FIRMA
      neuer_Akt_Eintrag("PROJEKT") = PROJEKT_NR
      neuer_Akt_Eintrag("OZ") = OZAktuell
      ' NR takes the same TLEIN number that went into TL of the dtKABEKT rows; FAK and LEI come
      ' from tl_fak and tl_lei rather than the grid, and STD and KOS from the STD and EP_ cells.
      neuer_Akt_Eintrag("NR") = TLEIN.Rows(0).Cells("NR_").Value
      neuer_Akt_Eintrag("BEZ") = TLEIN.Rows(0).Cells("BEZ").Value
      neuer_Akt_Eintrag("ME") = TLEIN.Rows(0).Cells("ME_").Value
      neuer_Akt_Eintrag("RAF") = TLEIN.Rows(0).Cells("RAF").Value
      neuer_Akt_Eintrag("RAL") = TLEIN.Rows(0).Cells("RAL").Value
      neuer_Akt_Eintrag("FAK") = tl_fak
      neuer_Akt_Eintrag("LEI") = tl_lei
      neuer_Akt_Eintrag("STD") = iBSDec(TLEIN.Rows(0).Cells("STD").Value)
      neuer_Akt_Eintrag("KOS") = iBSDec(TLEIN.Rows(0).Cells("EP_").Value)
      dtKABTL.Rows.Add(neuer_Akt_Eintrag)   'Neue Zeile in Datatable aufnehmen 
      daKABTL.Update(dtKABTL)
      '----------------------------------------

    Catch f As Exception
      speichern_aktiv = False
      ASKText = ""
      PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistung!")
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
      Exit Sub
    Finally

    End Try

    ' Runs only after both tables are written; KAS210_TL_NR gets OZAktuell with g_oz_std, g_oz_kos
    ' and g_oz_ep_, and KAS210_TL_HNR gets OZAktuell with TLAktuell.
    KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)
    KAS210_TL_HNR(OZAktuell, TLAktuell)

    EK215.Visible = True

    L_EKINI()

    ' Set after L_EKINI, so whatever L_EKINI leaves in NR_ is replaced by TLAktuell.
    TLEIN.Rows(0).Cells("NR_").Value = TLAktuell

    ' Status text and Refresh bracket L_SPEICHERN_OZ so the message is painted before the call and
    ' cleared after it.
    iBS_SetStatusText("Speichern OZ aktiv...")
    Me.Refresh()
    L_SPEICHERN_OZ()
    iBS_SetStatusText("")
    Me.Refresh()
    L_ANZ_TL()

    EK215.Visible = True

    ' Walks TLEKT's rows for the first whose TNR equals akt_tn; it is activated only long enough
    ' to scroll it into view, then deactivated, and the loop stops there. If no row matches,
    ' nothing is scrolled.
    Dim AUF1 As Infragistics.Win.UltraWinGrid.RowEnumerator
    AUF1 = TLEKT.Rows.GetEnumerator
    Dim ACTR As Infragistics.Win.UltraWinGrid.UltraGridRow
    While AUF1.MoveNext = True
      ACTR = AUF1.Current
      If iBSInt(ACTR.Cells("TNR").Value) = akt_tn Then
        Try
          ACTR.Activated = True
          TLEKT.ActiveRowScrollRegion.ScrollRowIntoView(TLEKT.ActiveRow)
          ACTR.Activated = False
        Catch ex As Exception
          ' A scroll failure is reported through Fehlermeldung and ends the method, so the flag
          ' reset, cursor restore, L_FREIGABE and L_AUFMIT_TL below are skipped.
          Dim st As New StackTrace()
          Dim FM As New Fehlermeldung(st, ex, False, "")
          Exit Sub
        End Try
        Exit While
      End If
    End While

    ' Reaching here completes the save: the flag is cleared and noch_nicht_gespeichert emptied
    ' before the cursor is restored and L_FREIGABE and L_AUFMIT_TL run.
    speichern_aktiv = False
    noch_nicht_gespeichert = ""

    Cursor.Current = Cursors.Default

    L_FREIGABE()
    L_AUFMIT_TL()

  End Sub

#End Region

  Private Sub tsm_F8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F8.Click
    ' F8 opens the options drop-down menu.
    tsm_OPTIONEN.ShowDropDown()
  End Sub

  Private Sub DD_KAT_GE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_KAT_GE.SelectedIndexChanged
    ' While StartMerker is true the selection change is ignored and no query runs.
    If StartMerker Then Exit Sub
    ' The item is trimmed and split on the middle dot; only the first part, trimmed again, is used
    ' as NUMMER. Example: "12 · Name" splits into "12 " and " Name", giving "12". Text without the
    ' dot yields the whole string.
    Dim array As String() = DD_KAT_GE.SelectedItem.Trim.split("·")
    Dim OCMD As New OdbcCommand

    OCMD.Parameters.Clear()

    Try

      OCMD.Connection = cnnPGMKAIBS

      ' ODBC binds the ? markers by position, so FIRMA, TYP and NUMMER must be added in this
      ' order.
      OCMD.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
      OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
      OCMD.Parameters.Add("TYP", OdbcType.Char).Value = "G"
      OCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(array(0)).Trim
      OCMD.CommandType = CommandType.Text
      daKASKAT.SelectCommand = OCMD
      ' A new table is created for each selection, so dtKASKAT holds only this query's rows.
      dtKASKAT = New DataTable
      daKASKAT.Fill(dtKASKAT)

      ' With no matching catalog an error dialog is shown and the checkboxes and tree stay as they
      ' were.
      If dtKASKAT.Rows.Count = 0 Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Katalog '" & iBSStr(array(0)).Trim & "' wurde nicht gefunden!")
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
        Exit Sub
      End If

      ' uk_ge takes NUMMER from the first row found; an empty value falls back to G, the same
      ' letter used as TYP.
      uk_ge = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
      If uk_ge = "" Then
        uk_ge = "G"
      End If
      ' Only CB_GE is left checked, and stamm_anz and getre are set before L_GE_TREE and
      ' L_AUFMIT_TL run.
      CB_TL.Checked = False
      CB_GE.Checked = True
      CB_MA.Checked = False
      CB_LO.Checked = False
      stamm_anz = "G"
      getre = True
      L_GE_TREE()
      L_AUFMIT_TL()

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim FM As New Fehlermeldung(st, ex, False, "")
    Finally
      ' Finally also runs on the Exit Sub inside the Try, so the command is disposed on every
      ' path.
      If OCMD IsNot Nothing Then OCMD.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Same steps as the handler above for TYP T: the result goes to uk_tl with fallback T, only
  ''' CB_TL is checked, and tltre and L_TL_TREE take the place of getre and L_GE_TREE.
  ''' </summary>
  Private Sub DD_KAT_ST_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_KAT_ST.SelectedIndexChanged
    If StartMerker Then Exit Sub
    Dim array As String() = DD_KAT_ST.SelectedItem.Trim.split("·")
    Dim OCMD As New OdbcCommand
    OCMD.Parameters.Clear()
    Try
      OCMD.Connection = cnnPGMKAIBS
      OCMD.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
      OCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
      OCMD.Parameters.Add("TYP", OdbcType.Char).Value = "T"
      OCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(array(0)).Trim
      OCMD.CommandType = CommandType.Text
      daKASKAT.SelectCommand = OCMD
      dtKASKAT = New DataTable
      daKASKAT.Fill(dtKASKAT)

      If dtKASKAT.Rows.Count = 0 Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Katalog '" & iBSStr(array(0)).Trim & "' wurde nicht gefunden!")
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
        Exit Sub
      End If

      uk_tl = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
      If uk_tl = "" Then
        uk_tl = "T"
      End If
      CB_TL.Checked = True
      CB_GE.Checked = False
      CB_MA.Checked = False
      CB_LO.Checked = False
      stamm_anz = "T"
      tltre = True
      L_TL_TREE()
      L_AUFMIT_TL()

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim FM As New Fehlermeldung(st, ex, False, "")
    Finally
      If OCMD IsNot Nothing Then OCMD.Dispose()
    End Try
  End Sub

End Class
