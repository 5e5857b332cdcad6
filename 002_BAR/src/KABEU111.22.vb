' Imports project records from an Excel worksheet into the KABPRO table, with extra texts in
' KABPRZ and a list of imported numbers in dtREF. Excel is started through late-bound COM, and the
' workbook named in Calvavel_PR_EIN is opened read-only. Rows are read from the sheet named in
' Calvavel_PR_WS, from row 2 down to the first row whose column A is empty. For each row with a
' project number in column B, the method deletes the old KABPRO record, fills a new row from
' columns A to T, and saves it through daKABPRO. It then inserts or updates the KABPRZ record and
' adds the number and short name to dtREF. The shared Import_aktiv flag is checked after each
' DoEvents so the import can be cancelled, and every message goes through BAR_Global.ASKText and
' BAR_Subs.ASK.
Partial Class KABEU111
  Inherits CYLARIA.ENTW.iBS.iBSForm

  Private Sub L_Cajot_Ein_PR()

    Dim objExcel As Object = Nothing
    Dim objWorkBook As Object = Nothing
    Dim ZK As Integer

    Dim sBAUHERR1 As String

    Dim sTemp As String
    Dim sPR As String
    Dim ii As Integer

    Dim sTEXT1 As String
    Dim sTEXT2 As String

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    iBS_SetStatusText("Öffnen des Excelsheets '" & CType(Calvavel_PR_EIN, CYLARIA.ENTW.iBS.iBSuTextEditor).Value & "' aktiv...")
    ' Repaints the form so the status text shows before the blocking workbook open.
    Me.Refresh()

    'Excel starten
    objExcel = CreateObject("Excel.Application")
    ' The third argument of Workbooks.Open is ReadOnly, so the workbook is opened read-only.
    objWorkBook = objExcel.WorkBooks.Open(CType(Calvavel_PR_EIN, CYLARIA.ENTW.iBS.iBSuTextEditor).Value, , True)

    'Lese Werte
    sPR = ""
    ' Row 1 is skipped as a header. Because counting starts at 2, the final message can report ZK
    ' - 2 as the number of rows passed.
    ZK = 2
    ' Set before the loop. Code that runs during DoEvents can set it to False, and the loop then
    ' stops with the cancel message.
    Import_aktiv = True

    ' Rebuilt on every call, so it holds only the rows imported by this run.
    dtREF = New DataTable("REF")
    dtREF.Columns.Add("KV", GetType(String))
    dtREF.Columns.Add("PR", GetType(String))

    'Fehlerfalle - Arbeitsblattname existiert nicht
    Try

      ' The sheet is looked up by name on every cell access. If the name does not exist, the COM
      ' call throws here and the outer Catch shows the "sheet not found" dialog.
      While GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("A" & ZK).value).Trim <> ""
        ' Lets pending UI events run, including anything that clears Import_aktiv, before the next
        ' row is read.
        System.Windows.Forms.Application.DoEvents()
        If Not Import_aktiv Then
          'Abbruch durch User oder Programm
          BAR_Global.ASKText = ""
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Importvorgang wurde vom Benutzer '" & AppVar.BENUTZER & "' abgebrochen!")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
          GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
          BAR_Global.DollarStatus = 0
          BAR_Subs.ASK()

          ' Leaves before the summary message, so a cancelled run reports only the cancel.
          Exit Sub
        End If
        B_Calvavel_OK.Text = "OK " & "[PR=" & ZK & "]"
        iBS_SetStatusText("Einlesen Zeile '" & ZK & "' aktiv...")
        Me.Refresh()

        ' All "F-" sequences are removed, so "F-12345" becomes "F12345". The result is then cut to
        ' the 10 characters of the project number.
        sPR = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("B" & ZK).value).Trim.Replace("F-", "F")

        If sPR.Length > 10 Then sPR = sPR.Substring(0, 10) 'Project_No as string [10] ,
        ' A row with an empty number is skipped but still counted, because ZK is increased
        ' regardless.
        If sPR <> "" Then

          ' Deleting first makes a re-import replace the existing record instead of adding a
          ' second one. Errors from the delete are swallowed, so the insert is still attempted.
          Using myCmd As New System.Data.Odbc.OdbcCommand
            Try
              '================================
              ' *** Löschen in der Zieltabelle
              '================================
              myCmd.Connection = cnnPGMKAIBS
              myCmd.Parameters.Clear()
              myCmd.CommandText = "DELETE FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
              ' ODBC binds "?" placeholders by position, so parameters must be added in the order
              ' they appear in the SQL. Their names do not matter.
              myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA   'Firma
              myCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = sPR

              myCmd.CommandType = CommandType.Text
              myCmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
          End Using

          Try

            ' dtKABPRO must already carry the KABPRO columns. The row is filled here and written
            ' by the Update below.
            Dim drKABPRO As DataRow = dtKABPRO.NewRow()

            drKABPRO("FIRMA") = BAR_Global.PR_FIRMA
            drKABPRO("NUMMER") = sPR

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("A" & ZK).value).Trim
            ' Column A goes to KUERZEL cut to 15 characters, and column C goes to KALKULATOR cut
            ' to 20.
            If sTemp.Length > 15 Then sTemp = sTemp.Substring(0, 15)
            drKABPRO("KUERZEL") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("C" & ZK).value).Trim
            If sTemp.Length > 20 Then sTemp = sTemp.Substring(0, 20)
            drKABPRO("KALKULATOR") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("D" & ZK).value).Trim
            drKABPRO("KALKULIERT") = GL.GLModule.iBSDec(sTemp)

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("E" & ZK).value).Trim
            drKABPRO("USTNR") = GL.GLModule.iBSInt(sTemp)   'UStNr

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("F" & ZK).value).Trim

            'UM REA
            Try

              ' Column F is split into 50-character parts across KUBEZ1 to KUBEZ3. For example,
              ' 120 characters give 0-49, 50-99 and 100-119. Text beyond 150 characters is
              ' dropped, and exactly 150 falls into the next branch with a full third part.
              If sTemp.Length > 150 Then
                'Tausch REA File   09.06.2020
                drKABPRO("KUBEZ1") = sTemp.Substring(0, 50)
                drKABPRO("KUBEZ2") = sTemp.Substring(50, 50)
                drKABPRO("KUBEZ3") = sTemp.Substring(100, 50)
              Else
                If sTemp.Length > 100 Then
                  'Tausch REA File   09.06.2020
                  drKABPRO("KUBEZ1") = sTemp.Substring(0, 50)
                  drKABPRO("KUBEZ2") = sTemp.Substring(50, 50)
                  drKABPRO("KUBEZ3") = sTemp.Substring(100, sTemp.Length - 100)   'die letzten zeichen
                Else
                  If sTemp.Length > 50 Then
                    'Tausch REA File   09.06.2020
                    drKABPRO("KUBEZ1") = sTemp.Substring(0, 50)
                    drKABPRO("KUBEZ2") = sTemp.Substring(50, sTemp.Length - 50)   'die letzten zeichen
                  Else
                    drKABPRO("KUBEZ1") = sTemp
                  End If
                End If
              End If
            Catch ex As Exception
              drKABPRO("KUBEZ2") = ""  '29.03.2019
              drKABPRO("KUBEZ3") = "" '29.03.2019
            End Try

            'Fehlerfalle - falsches Datum
            Try
              sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("G" & ZK).value).Trim
              ' If the date conversion throws, DAT_ANL is stored as DBNull instead.
              drKABPRO("DAT_ANL") = GL.GLModule.iBSDate(sTemp)
            Catch ex As Exception
              drKABPRO("DAT_ANL") = DBNull.Value
            End Try

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("I" & ZK).value).Trim
            drKABPRO("TEXT") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("J" & ZK).value).Trim
            If sTemp.Length > 50 Then sTemp = sTemp.Substring(0, 50)
            drKABPRO("AD_TEXT1") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("K" & ZK).value).Trim
            If sTemp.Length > 50 Then sTemp = sTemp.Substring(0, 50)
            drKABPRO("AD_TEXT2") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("L" & ZK).value).Trim
            If sTemp.Length > 50 Then sTemp = sTemp.Substring(0, 50)
            drKABPRO("AD_TEXT3") = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("M" & ZK).value).Trim
            If drKABPRO("TEXT") = "" Then
              drKABPRO("TEXT") = sTemp
            Else
              drKABPRO("TEXT") = drKABPRO("TEXT") & vbNewLine & vbNewLine & sTemp
            End If

            ' Only the digits of column T are kept before integer conversion, so "AB 12-3" becomes
            ' "123". An empty or digit-free cell passes an empty string.
            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("T" & ZK).value).Trim
            sBAUHERR1 = ""
            Try
              If sTemp.Length > 0 Then
                For ii = 0 To sTemp.Length - 1
                  If sTemp.Substring(ii, 1) >= "0" And sTemp.Substring(ii, 1) <= "9" Then
                    sBAUHERR1 = sBAUHERR1 & sTemp.Substring(ii, 1)
                  End If
                Next
              End If
              drKABPRO("BAUHERR1") = GL.GLModule.iBSInt(sBAUHERR1)
            Catch ex As Exception
              drKABPRO("BAUHERR1") = GL.GLModule.iBSInt(sBAUHERR1)
            End Try

            drKABPRO("OZ_PO_STELLEN") = 4   'Defaultsetzen , damit der Rundungseinheitsschlüssel flauscht, sonst ist NULL  das führt zu Fehlern in KABOZP

            dtKABPRO.Rows.Add(drKABPRO)

            ' The KABPRO record is written row by row. If this throws, the row-level Catch reports
            ' the error, and the KABPRZ and dtREF steps are skipped for that row.
            daKABPRO.Update(dtKABPRO)

            ' Column O (cut to 50 characters) and column P (cut to 10) become AD_TEXT4 and
            ' AD_TEXT5 inside the KABPRZ DATEN field.
            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("O" & ZK).value).Trim
            If sTemp.Length > 50 Then sTemp = sTemp.Substring(0, 50)
            sTEXT1 = sTemp

            sTemp = GL.GLModule.iBSStr(objWorkBook.worksheets(GL.GLModule.iBSStr(CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value).Trim).range("P" & ZK).value).Trim
            If sTemp.Length > 10 Then sTemp = sTemp.Substring(0, 10)
            sTEXT2 = sTemp

            'Update der Zusatztexte
            Dim myCmd As New System.Data.Odbc.OdbcCommand
            ' Unlike the delete command, this command is not in a Using block. It is disposed in
            ' the Finally below.
            myCmd.Parameters.Clear()

            Try
              myCmd.Connection = cnnPGMKAIBS
              '================================
              ' *** Select der Zusatztexte
              '================================
              myCmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

              myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA   'Firma
              myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = sPR
              myCmd.CommandType = CommandType.Text
              ' The adapter's select command is replaced for each row, so Fill reads only this
              ' firm's record for the current project.
              daKABPRZ.SelectCommand = myCmd
              dtKABPRZ = New DataTable
              daKABPRZ.Fill(dtKABPRZ)
              ' The returned count decides the branch. Zero means no KABPRZ record exists and a
              ' new one is inserted; otherwise the first row is updated.
              If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                'neuen aufnehmen
                Dim drKABPRZ As DataRow = dtKABPRZ.NewRow()
                ' A new DATEN string is built from empty, holding only the two items.
                sTemp = ""
                GL.UFModule.PutItemID(sTemp, "AD_TEXT4", sTEXT1)
                GL.UFModule.PutItemID(sTemp, "AD_TEXT5", sTEXT2)
                drKABPRZ("DATEN") = sTemp
                drKABPRZ("FIRMA") = BAR_Global.PR_FIRMA   'Firma
                drKABPRZ("PROJEKT") = sPR
                dtKABPRZ.Rows.Add(drKABPRZ)
                daKABPRZ.Update(dtKABPRZ)

              Else

                'Update vorhandenen DS

                Try
                  ' Only the first matching record is changed. Its current DATEN value is read
                  ' back and passed through PutItemID, not rebuilt from empty as in the insert
                  ' branch.
                  Dim drKABPRZ As DataRow = dtKABPRZ.Rows(0)

                  sTemp = CStr(drKABPRZ("DATEN"))
                  GL.UFModule.PutItemID(sTemp, "AD_TEXT4", sTEXT1)
                  drKABPRZ("DATEN") = sTemp

                  Dim drKABPRZ2 As DataRow = dtKABPRZ.Rows(0)
                  sTemp = CStr(drKABPRZ2("DATEN"))
                  GL.UFModule.PutItemID(sTemp, "AD_TEXT5", sTEXT2)
                  drKABPRZ2("DATEN") = sTemp

                  daKABPRZ.Update(dtKABPRZ)

                Catch Ex As Exception
                  Dim StackTrace As New System.Diagnostics.StackTrace()
                  sTemp = ""
                  ' The error is reported through GL.Fehlermeldung with the current stack trace,
                  ' and the import continues with the next row.
                  Dim FM As New GL.Fehlermeldung(StackTrace, Ex, False, sTemp)

                Finally


                End Try

              End If

            Catch ex As Exception
              Dim StackTrace As New System.Diagnostics.StackTrace()
              sTemp = ""
              Dim FM As New GL.Fehlermeldung(StackTrace, ex, False, sTemp)
            Finally
              If myCmd IsNot Nothing Then myCmd.Dispose()
            End Try

            'REF
            drREF = dtREF.NewRow
            ' A failure in the KABPRZ step is caught inside, so the dtREF entry is still added
            ' once KABPRO has been saved.
            drREF.Item("PR") = drKABPRO.Item("NUMMER")
            drREF.Item("KV") = drKABPRO.Item("KUERZEL")
            dtREF.Rows.Add(drREF)

          Catch ex As Exception
            Dim StackTrace As New System.Diagnostics.StackTrace()
            sTemp = ""
            Dim FM As New GL.Fehlermeldung(StackTrace, ex, False, sTemp)
          Finally

          End Try

        End If

        ' Increased for every row, whether it was imported, skipped or failed.
        ZK = ZK + 1
        'Loop until keine Beschreibung gefunden
      End While


      'Aufrufen ende

    Catch

      ' This bare Catch receives any exception not handled inside the loop, not only a missing
      ' sheet. After the dialog, control falls through to the summary.
      BAR_Global.ASKText = ""
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das Arbeitsblatt '" & CType(Calvavel_PR_WS, CYLARIA.ENTW.iBS.iBSuTextEditor).Value & "' wurde in der Exceldatei nicht gefunden!?")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nicht abbrechen")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
      GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
      BAR_Global.DollarStatus = 0
      BAR_Subs.ASK()

    End Try

    BAR_Global.ASKText = ""
    ' The count is rows passed, not rows saved. With data in rows 2 to 6, the loop stops at row 7
    ' and reports 5, including skipped or failed rows.
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & ZK - 2 & "' Projekte eingelesen.")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
    BAR_Global.DollarStatus = 0
    BAR_Subs.ASK()


  End Sub

End Class
