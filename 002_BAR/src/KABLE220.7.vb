' Deletes the EKT rows marked in the EKANZ grid from table KABEKT, after asking the user to
' confirm through the ASK dialog, whose result comes back in DollarStatus. Each successful or
' failed delete adds a line to dtPROTO. That log is then written to a per-user text file, opened
' in Notepad, and the grid is reloaded. The delete loop calls DoEvents so UI events can clear
' LoeschenAktiv and stop the run between rows. A menu handler shows or hides three controls
' together.
Imports AltaxoDB
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Global
Imports GL

Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

  Private Sub L_LOE_EKT()

    ' Anz first counts the rows whose MAR cell is True. That count drives the confirmation text
    ' and the progress setup.
    Dim Anz As Integer = 0

    Dim rcnt As Integer

    ' ASKText is built from keyed items: T0 to T5 hold text lines, B0 to B5 hold button captions,
    ' and BI holds an icon code. This first message is only shown when nothing is marked.
    ASKText = "" : PutItemID(ASKText, "T0", "Es sind keine EKT's zum Löschen markiert!")
    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")

    For Each urowEKT As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
      If urowEKT.Cells("MAR").Value = True Then
        Anz += 1
      End If
    Next

    If Anz = 0 Then
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W") : DollarStatus = 0
      ASK()
      Exit Sub
    End If

    ASKText = "" : PutItemID(ASKText, "T0", "Sollen die") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", CStr(Anz))
    PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "markierten EKT's wirklich gelöscht werden?") : PutItemID(ASKText, "T5", "")
    PutItemID(ASKText, "B0", "OK")
    PutItemID(ASKText, "B1", "Abbruch und markierte EKT's entfernen")
    PutItemID(ASKText, "B2", "Abbruch und markierte EKT's 'nicht' entfernen")
    PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?") : rcnt = 0
    ASK()

    ' A status of 2 clears both the MAR marks and the selection, and 3 only deselects. Both leave
    ' without deleting, and any other status goes on to delete.
    If DollarStatus = 2 Then
      For Each urowEKT As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
        If urowEKT.Cells("MAR").Value = True Then
          urowEKT.Selected = False
          urowEKT.Cells("MAR").Value = False
        End If
      Next
      Exit Sub
    ElseIf DollarStatus = 3 Then
      For Each urowEKT As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
        If urowEKT.Cells("MAR").Value = True Then
          urowEKT.Selected = False
        End If
      Next
      Exit Sub
    End If

    ' The progress setup receives the marked count. UPB steps once per marked row below, before
    ' that row's DELETE.
    L_PB_ANZ("EIN", Anz)

    LoeschenAktiv = True

    iBS_SetStatusText("Löschen der EKT's aktiv...")
    Me.Refresh()

    ' While deleting, the F7 caption reads as a cancel action. It is set back after the loop.
    F7.Text = "F7: Abbrechen"

    ' Anz is reused as the deletion counter. It is incremented only when the DELETE removed a
    ' record.
    Anz = 0

    For Each urowEKT As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
      ' Pending UI events run before each row, so a cancel that clears LoeschenAktiv stops the
      ' loop before the next row. Rows already deleted stay deleted.
      Application.DoEvents()
      If Not LoeschenAktiv Then
        ASKText = "" : PutItemID(ASKText, "T0", "Der Löschvorgang wurde vom Benutzer abgebrochen!")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I") : DollarStatus = 0
        ASK()
        Exit For
      End If
      If urowEKT.Cells("MAR").Value = True Then
        UPB.PerformStep()
        ' The "deleted" log line is written only after the DELETE removed a record. On failure,
        ' an error line is written instead.
        Using cmdDELETE As New System.Data.Odbc.OdbcCommand
          Try
            cmdDELETE.Connection = cnnPGMKAIBS
            cmdDELETE.Parameters.Clear()
            ' The record is identified by five key columns. FIRMA and PROJEKT come from form
            ' values, and OZ, TL and NR come from the row's cells.
            cmdDELETE.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
            cmdDELETE.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDELETE.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDELETE.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = iBSStr(urowEKT.Cells("OZ_").Value)
            cmdDELETE.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSStr(urowEKT.Cells("TL_").Value)
            cmdDELETE.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSStr(urowEKT.Cells("NR_").Value)
            cmdDELETE.CommandType = CommandType.Text
            ' If no record matches, nothing is counted or logged for that row.
            If cmdDELETE.ExecuteNonQuery() > 0 Then
              Anz += 1
              drPROTO = dtPROTO.NewRow
              drPROTO("TEXT") = "Der EKT '" & iBSStr(urowEKT.Cells("TL_").Value).Trim & "/" & iBSStr(urowEKT.Cells("NR_").Value).Trim & "' an Position '" & urowEKT.Cells("DOZ").Value & "' wurde gelöscht."
              dtPROTO.Rows.Add(drPROTO)
            End If
          Catch ex As Exception
            ' A failing row is logged and reported in its own dialog, and the loop then continues
            ' with the next row.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Fehler beim Löschen des EKT's '" & iBSStr(urowEKT.Cells("TL_").Value).Trim & "/" & iBSStr(urowEKT.Cells("NR_").Value).Trim & "' an Position '" & urowEKT.Cells("DOZ").Value & "'!"
            dtPROTO.Rows.Add(drPROTO)
            ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Löschen des EKT's '" & iBSStr(urowEKT.Cells("TL_").Value).Trim & "/" & iBSStr(urowEKT.Cells("NR_").Value).Trim & "' an Position '" & urowEKT.Cells("DOZ").Value & "'!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F") : DollarStatus = 0
            ASK()
          End Try
        End Using
      End If
    Next

    ' The summary depends on the status left by the last ASK call, which may be the confirmation
    ' or a later cancel or error dialog.
    If DollarStatus = 1 Then
      ASKText = "" : PutItemID(ASKText, "T0", "Es wurden '" & CStr(Anz) & "' EKT's gelöscht!")
      PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I") : DollarStatus = 0
      ASK()
    End If

    L_PB_ANZ("AUS", 0)

    F7.Text = "F7: Ende"

    LoeschenAktiv = False

    ' The file name contains the user name, and CreateText replaces any earlier file of that name.
    Dim pFILENAME As String = TMPDIR & "\Löschen_EKT_" & AppVar.BENUTZER & ".txt"

    Dim Fr As System.IO.StreamWriter = System.IO.File.CreateText(pFILENAME)


    Fr.Write("Protokoll der gelöschten EKT's: " & " am " & CStr(Date.Now) & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)

    'alle Sätze in dtPROTO in Text-Datei schreiben (Fr.Write("..."))
    For Each drTEXT As DataRow In dtPROTO.Rows
      Fr.Write(drTEXT("TEXT") & vbNewLine)
    Next
    Fr.Close()

    ' Notepad is started without waiting, so the reload below runs straight away.
    Process.Start("notepad.exe", pFILENAME)

    ' The reload mode follows whichever checkbox is set. If neither is checked, the grid is not
    ' reloaded.
    If CB_KA.Checked Then
      L_HOLE_EKT("K")
    ElseIf CB_OZ.Checked Then
      L_HOLE_EKT("P")
    End If

  End Sub


  ''' <summary>
  ''' The visibility of DD_KAA decides the toggle for all three controls, and B_KA gets the focus
  ''' when they are shown.
  ''' </summary>
  Private Sub tsm_KA_Click(sender As Object, e As EventArgs) Handles tsm_KA.Click

    If DD_KAA.Visible Then
      DD_KAA.Visible = False : DD_KAN.Visible = False : B_KA.Visible = False
    Else
      DD_KAA.Visible = True : DD_KAN.Visible = True : B_KA.Visible = True
      B_KA.Focus()
    End If

  End Sub


End Class
